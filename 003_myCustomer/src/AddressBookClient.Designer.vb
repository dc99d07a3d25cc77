Partial Class AddressBookClient
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée en utilisant le Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddressBookClient))
        Dim ListViewGroup23 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Détails sur la base de données sélectionnée", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup24 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Dates", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup25 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Nombre d'enregistrements", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem24 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Titre", ""}, -1)
        Dim ListViewItem25 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Notes", ""}, -1)
        Dim ListViewItem26 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Créée le", ""}, -1)
        Dim ListViewItem27 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Modifiée le", ""}, -1)
        Dim ListViewItem28 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Accédé le", ""}, -1)
        Dim ListViewItem29 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"#Contact", ""}, -1)
        Dim ListViewItem30 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"#Société", ""}, -1)
        Dim ListViewItem31 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"#Facturation", ""}, -1)
        Dim ListViewItem32 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("#Produit")
        Dim ListViewGroup26 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Base(s) avec mot de passe", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup27 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Bases(s) en accès libre", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup28 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Choix d'un Domaine de Données", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem33 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"#Contact", ""}, -1)
        Dim ListViewItem34 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"#Société", ""}, -1)
        Dim ListViewItem35 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"#Facturation", ""}, -1)
        Dim ListViewItem36 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("#Produit")
        Dim ListViewGroup29 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Filtrer par Catégorie(s)", System.Windows.Forms.HorizontalAlignment.Left)
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonAdminServer = New System.Windows.Forms.Button()
        Me.TextPort = New System.Windows.Forms.TextBox()
        Me.ButtonCheckServer = New System.Windows.Forms.Button()
        Me.TextServer = New System.Windows.Forms.TextBox()
        Me.ButtonAdminDBcontent = New System.Windows.Forms.Button()
        Me.ButtonDisplayDBcontent = New System.Windows.Forms.Button()
        Me.CheckAllOrNot = New System.Windows.Forms.CheckBox()
        Me.ButtonRemoteRecordSearch = New System.Windows.Forms.Button()
        Me.ButtonRemoteRecordList = New System.Windows.Forms.Button()
        Me.TextNetworkConfFolderBackup = New System.Windows.Forms.TextBox()
        Me.ButtonNetworkConfSave = New System.Windows.Forms.Button()
        Me.TextNetworkConfPort = New System.Windows.Forms.TextBox()
        Me.ButtonNetworkUserList = New System.Windows.Forms.Button()
        Me.ButtonNetworkLogs = New System.Windows.Forms.Button()
        Me.ImageListPassword = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoOptionButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.StatusInfoOptionServerList = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusInfoOptionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.StatusInfoOptionAutoLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusInfoOptionAutoOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolMainCommand = New System.Windows.Forms.ToolStrip()
        Me.ToolMainCommandAccess = New System.Windows.Forms.ToolStripButton()
        Me.ToolMainCommandDB = New System.Windows.Forms.ToolStripButton()
        Me.ToolMainCommandData = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolMainCommandExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolMainCommandDisplay = New System.Windows.Forms.ToolStripButton()
        Me.ToolMainCommandAdmin = New System.Windows.Forms.ToolStripButton()
        Me.ButtonHelp = New System.Windows.Forms.ToolStripButton()
        Me.TabNetworkDB = New ControlTabLess.TabLessControl()
        Me.TabPageNetworkAccess = New System.Windows.Forms.TabPage()
        Me.LabelHelpNetwork = New System.Windows.Forms.Label()
        Me.LabelTitleServer = New System.Windows.Forms.Label()
        Me.LabelSeparator = New System.Windows.Forms.Label()
        Me.ListServer = New System.Windows.Forms.ListBox()
        Me.LabelTitleHostList = New System.Windows.Forms.Label()
        Me.TabPageDBlist = New System.Windows.Forms.TabPage()
        Me.ListViewInfoDB = New System.Windows.Forms.ListView()
        Me.ColumnInformation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListViewRemoteDB = New System.Windows.Forms.ListView()
        Me.ColumnDB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPageNetworkCategories = New System.Windows.Forms.TabPage()
        Me.PanelRemoteData = New System.Windows.Forms.Panel()
        Me.DataGridRemoteData = New System.Windows.Forms.DataGridView()
        Me.ToolCommandTable = New System.Windows.Forms.ToolStrip()
        Me.ButtonViewRecord = New System.Windows.Forms.ToolStripButton()
        Me.ButtonImportRecord = New System.Windows.Forms.ToolStripButton()
        Me.Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonExportTable = New System.Windows.Forms.ToolStripButton()
        Me.LabelRecordCount = New System.Windows.Forms.ToolStripLabel()
        Me.Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonSearchTable = New System.Windows.Forms.ToolStripButton()
        Me.ListViewRemoteDomains = New System.Windows.Forms.ListView()
        Me.ColumnDomain = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDomainCount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListViewRemoteCategories = New System.Windows.Forms.ListView()
        Me.ColumnHeaderCategory = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPageNetworkDisplay = New System.Windows.Forms.TabPage()
        Me.BrowserResult = New System.Windows.Forms.WebBrowser()
        Me.TabPageNetworkProperties = New System.Windows.Forms.TabPage()
        Me.GroupNetworkConf = New System.Windows.Forms.GroupBox()
        Me.GroupServer = New System.Windows.Forms.GroupBox()
        Me.LabelNetworkWebFolder = New System.Windows.Forms.Label()
        Me.TextNetworkWebFolder = New System.Windows.Forms.TextBox()
        Me.LabelNetworkConfPort = New System.Windows.Forms.Label()
        Me.CheckNetworkConfSetTrace = New System.Windows.Forms.CheckBox()
        Me.LabelRemoteHost = New System.Windows.Forms.Label()
        Me.GroupBackup = New System.Windows.Forms.GroupBox()
        Me.LabelNetworkConfFolderBackup = New System.Windows.Forms.Label()
        Me.LabelNetworkConfAutoBackupValue = New System.Windows.Forms.Label()
        Me.CheckNetworkConfSetAutoBackup = New System.Windows.Forms.CheckBox()
        Me.NetworkConfNumberAutoBackup = New System.Windows.Forms.TrackBar()
        Me.GroupDatabase = New System.Windows.Forms.GroupBox()
        Me.LabelNetworkConfNew2 = New System.Windows.Forms.Label()
        Me.TextNetworkConfPasswordOld = New System.Windows.Forms.TextBox()
        Me.LabelNetworkConfNew1 = New System.Windows.Forms.Label()
        Me.LabelNetworkConfOld = New System.Windows.Forms.Label()
        Me.LabelNetworkConfPasword = New System.Windows.Forms.Label()
        Me.TextNetworkConfPasswordNew1 = New System.Windows.Forms.TextBox()
        Me.LabelNetworkConfFolder = New System.Windows.Forms.Label()
        Me.TextNetworkConfPasswordNew2 = New System.Windows.Forms.TextBox()
        Me.TextNetworkConfFolder = New System.Windows.Forms.TextBox()
        Me.StatusInfobar.SuspendLayout()
        Me.ToolMainCommand.SuspendLayout()
        Me.TabNetworkDB.SuspendLayout()
        Me.TabPageNetworkAccess.SuspendLayout()
        Me.TabPageDBlist.SuspendLayout()
        Me.TabPageNetworkCategories.SuspendLayout()
        Me.PanelRemoteData.SuspendLayout()
        CType(Me.DataGridRemoteData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolCommandTable.SuspendLayout()
        Me.TabPageNetworkDisplay.SuspendLayout()
        Me.TabPageNetworkProperties.SuspendLayout()
        Me.GroupNetworkConf.SuspendLayout()
        Me.GroupServer.SuspendLayout()
        Me.GroupBackup.SuspendLayout()
        CType(Me.NetworkConfNumberAutoBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonAdminServer
        '
        Me.ButtonAdminServer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAdminServer.BackColor = System.Drawing.Color.LightSalmon
        Me.ButtonAdminServer.Image = My.Resources.Resources.ComputerAdmin_x32
        Me.ButtonAdminServer.Location = New System.Drawing.Point(617, 322)
        Me.ButtonAdminServer.Name = "ButtonAdminServer"
        Me.ButtonAdminServer.Size = New System.Drawing.Size(52, 45)
        Me.ButtonAdminServer.TabIndex = 8
        Me.ButtonAdminServer.Tag = "False"
        Me.ToolTipLanguage.SetToolTip(Me.ButtonAdminServer, "Administre le Serveur distant")
        Me.ButtonAdminServer.UseVisualStyleBackColor = False
        '
        'TextPort
        '
        Me.TextPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextPort.Location = New System.Drawing.Point(552, 374)
        Me.TextPort.Name = "TextPort"
        Me.TextPort.Size = New System.Drawing.Size(46, 20)
        Me.TextPort.TabIndex = 6
        Me.TextPort.Text = "8075"
        Me.ToolTipLanguage.SetToolTip(Me.TextPort, "Numéro de port unique d'accès au serveur distant")
        '
        'ButtonCheckServer
        '
        Me.ButtonCheckServer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCheckServer.BackColor = System.Drawing.Color.LightGreen
        Me.ButtonCheckServer.Enabled = False
        Me.ButtonCheckServer.Image = CType(resources.GetObject("ButtonCheckServer.Image"), System.Drawing.Image)
        Me.ButtonCheckServer.Location = New System.Drawing.Point(617, 271)
        Me.ButtonCheckServer.Name = "ButtonCheckServer"
        Me.ButtonCheckServer.Size = New System.Drawing.Size(52, 45)
        Me.ButtonCheckServer.TabIndex = 4
        Me.ToolTipLanguage.SetToolTip(Me.ButtonCheckServer, "Lance la connexion sur le serveur Contact Manager distant")
        Me.ButtonCheckServer.UseVisualStyleBackColor = False
        '
        'TextServer
        '
        Me.TextServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextServer.Location = New System.Drawing.Point(150, 374)
        Me.TextServer.Name = "TextServer"
        Me.TextServer.Size = New System.Drawing.Size(376, 20)
        Me.TextServer.TabIndex = 2
        Me.TextServer.Text = "localhost"
        Me.ToolTipLanguage.SetToolTip(Me.TextServer, "Nom du serveur distant ou localhost pour la machine locale")
        '
        'ButtonAdminDBcontent
        '
        Me.ButtonAdminDBcontent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonAdminDBcontent.BackColor = System.Drawing.Color.LightSalmon
        Me.ButtonAdminDBcontent.Enabled = False
        Me.ButtonAdminDBcontent.Image = CType(resources.GetObject("ButtonAdminDBcontent.Image"), System.Drawing.Image)
        Me.ButtonAdminDBcontent.Location = New System.Drawing.Point(105, 432)
        Me.ButtonAdminDBcontent.Name = "ButtonAdminDBcontent"
        Me.ButtonAdminDBcontent.Size = New System.Drawing.Size(52, 45)
        Me.ButtonAdminDBcontent.TabIndex = 41
        Me.ToolTipLanguage.SetToolTip(Me.ButtonAdminDBcontent, "Modification des propriétés de la Base sélectionnée")
        Me.ButtonAdminDBcontent.UseVisualStyleBackColor = False
        Me.ButtonAdminDBcontent.Visible = False
        '
        'ButtonDisplayDBcontent
        '
        Me.ButtonDisplayDBcontent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonDisplayDBcontent.BackColor = System.Drawing.Color.LightGreen
        Me.ButtonDisplayDBcontent.Enabled = False
        Me.ButtonDisplayDBcontent.Image = CType(resources.GetObject("ButtonDisplayDBcontent.Image"), System.Drawing.Image)
        Me.ButtonDisplayDBcontent.Location = New System.Drawing.Point(163, 432)
        Me.ButtonDisplayDBcontent.Name = "ButtonDisplayDBcontent"
        Me.ButtonDisplayDBcontent.Size = New System.Drawing.Size(52, 45)
        Me.ButtonDisplayDBcontent.TabIndex = 40
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDisplayDBcontent, "Affichage des informations sur la Base sélectionnée")
        Me.ButtonDisplayDBcontent.UseVisualStyleBackColor = False
        '
        'CheckAllOrNot
        '
        Me.CheckAllOrNot.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckAllOrNot.AutoSize = True
        Me.CheckAllOrNot.Enabled = False
        Me.CheckAllOrNot.Location = New System.Drawing.Point(219, 459)
        Me.CheckAllOrNot.Name = "CheckAllOrNot"
        Me.CheckAllOrNot.Size = New System.Drawing.Size(15, 14)
        Me.CheckAllOrNot.TabIndex = 42
        Me.ToolTipLanguage.SetToolTip(Me.CheckAllOrNot, "Sélection ou déselectionne toutes les catégories")
        Me.CheckAllOrNot.UseVisualStyleBackColor = True
        '
        'ButtonRemoteRecordSearch
        '
        Me.ButtonRemoteRecordSearch.Enabled = False
        Me.ButtonRemoteRecordSearch.FlatAppearance.BorderSize = 0
        Me.ButtonRemoteRecordSearch.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonRemoteRecordSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonRemoteRecordSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonRemoteRecordSearch.Image = My.Resources.Resources.table_search
        Me.ButtonRemoteRecordSearch.Location = New System.Drawing.Point(219, 160)
        Me.ButtonRemoteRecordSearch.Name = "ButtonRemoteRecordSearch"
        Me.ButtonRemoteRecordSearch.Size = New System.Drawing.Size(28, 23)
        Me.ButtonRemoteRecordSearch.TabIndex = 43
        Me.ToolTipLanguage.SetToolTip(Me.ButtonRemoteRecordSearch, "Lancement d'une recherche à distance")
        Me.ButtonRemoteRecordSearch.UseVisualStyleBackColor = True
        '
        'ButtonRemoteRecordList
        '
        Me.ButtonRemoteRecordList.Enabled = False
        Me.ButtonRemoteRecordList.FlatAppearance.BorderSize = 0
        Me.ButtonRemoteRecordList.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonRemoteRecordList.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonRemoteRecordList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonRemoteRecordList.Image = My.Resources.Resources.table_go
        Me.ButtonRemoteRecordList.Location = New System.Drawing.Point(219, 131)
        Me.ButtonRemoteRecordList.Name = "ButtonRemoteRecordList"
        Me.ButtonRemoteRecordList.Size = New System.Drawing.Size(28, 23)
        Me.ButtonRemoteRecordList.TabIndex = 42
        Me.ToolTipLanguage.SetToolTip(Me.ButtonRemoteRecordList, "Demande la liste des enregistrements suivant les sélections")
        Me.ButtonRemoteRecordList.UseVisualStyleBackColor = True
        '
        'TextNetworkConfFolderBackup
        '
        Me.TextNetworkConfFolderBackup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNetworkConfFolderBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNetworkConfFolderBackup.Location = New System.Drawing.Point(10, 92)
        Me.TextNetworkConfFolderBackup.Name = "TextNetworkConfFolderBackup"
        Me.TextNetworkConfFolderBackup.Size = New System.Drawing.Size(642, 21)
        Me.TextNetworkConfFolderBackup.TabIndex = 50
        Me.TextNetworkConfFolderBackup.Text = "C:\ProgramData\GALRIZO-software.com\Contact Manager Server\Backup\"
        Me.ToolTipLanguage.SetToolTip(Me.TextNetworkConfFolderBackup, "Répertoire utilisé pour les sauvegardes automatisées des données")
        '
        'ButtonNetworkConfSave
        '
        Me.ButtonNetworkConfSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNetworkConfSave.BackColor = System.Drawing.Color.LightSalmon
        Me.ButtonNetworkConfSave.Enabled = False
        Me.ButtonNetworkConfSave.Image = CType(resources.GetObject("ButtonNetworkConfSave.Image"), System.Drawing.Image)
        Me.ButtonNetworkConfSave.Location = New System.Drawing.Point(616, 426)
        Me.ButtonNetworkConfSave.Name = "ButtonNetworkConfSave"
        Me.ButtonNetworkConfSave.Size = New System.Drawing.Size(52, 45)
        Me.ButtonNetworkConfSave.TabIndex = 55
        Me.ToolTipLanguage.SetToolTip(Me.ButtonNetworkConfSave, "Valider les modifications de configuration")
        Me.ButtonNetworkConfSave.UseVisualStyleBackColor = False
        '
        'TextNetworkConfPort
        '
        Me.TextNetworkConfPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNetworkConfPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNetworkConfPort.Location = New System.Drawing.Point(535, 154)
        Me.TextNetworkConfPort.Name = "TextNetworkConfPort"
        Me.TextNetworkConfPort.Size = New System.Drawing.Size(51, 20)
        Me.TextNetworkConfPort.TabIndex = 46
        Me.TextNetworkConfPort.Text = "8075"
        Me.TextNetworkConfPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTipLanguage.SetToolTip(Me.TextNetworkConfPort, "Numéro de port unique d'accès au serveur distant")
        '
        'ButtonNetworkUserList
        '
        Me.ButtonNetworkUserList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNetworkUserList.BackColor = System.Drawing.Color.LightGreen
        Me.ButtonNetworkUserList.Image = CType(resources.GetObject("ButtonNetworkUserList.Image"), System.Drawing.Image)
        Me.ButtonNetworkUserList.Location = New System.Drawing.Point(616, 294)
        Me.ButtonNetworkUserList.Name = "ButtonNetworkUserList"
        Me.ButtonNetworkUserList.Size = New System.Drawing.Size(52, 45)
        Me.ButtonNetworkUserList.TabIndex = 53
        Me.ToolTipLanguage.SetToolTip(Me.ButtonNetworkUserList, "Affichage de la liste des utilisateurs connectés sur le Serveur...")
        Me.ButtonNetworkUserList.UseVisualStyleBackColor = False
        '
        'ButtonNetworkLogs
        '
        Me.ButtonNetworkLogs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonNetworkLogs.BackColor = System.Drawing.Color.LightGreen
        Me.ButtonNetworkLogs.Image = CType(resources.GetObject("ButtonNetworkLogs.Image"), System.Drawing.Image)
        Me.ButtonNetworkLogs.Location = New System.Drawing.Point(616, 340)
        Me.ButtonNetworkLogs.Name = "ButtonNetworkLogs"
        Me.ButtonNetworkLogs.Size = New System.Drawing.Size(52, 45)
        Me.ButtonNetworkLogs.TabIndex = 54
        Me.ToolTipLanguage.SetToolTip(Me.ButtonNetworkLogs, "Récupère les traces d'activités du Serveur...")
        Me.ButtonNetworkLogs.UseVisualStyleBackColor = False
        '
        'ImageListPassword
        '
        Me.ImageListPassword.ImageStream = CType(resources.GetObject("ImageListPassword.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListPassword.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListPassword.Images.SetKeyName(0, "Lock.ico")
        Me.ImageListPassword.Images.SetKeyName(1, "Unlock.ico")
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoOptionButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Location = New System.Drawing.Point(3, 519)
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(758, 22)
        Me.StatusInfobar.TabIndex = 42
        '
        'StatusInfoErrorButton
        '
        Me.StatusInfoErrorButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StatusInfoErrorButton.Enabled = False
        Me.StatusInfoErrorButton.Image = CType(resources.GetObject("StatusInfoErrorButton.Image"), System.Drawing.Image)
        Me.StatusInfoErrorButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StatusInfoErrorButton.Name = "StatusInfoErrorButton"
        Me.StatusInfoErrorButton.Size = New System.Drawing.Size(16, 17)
        Me.StatusInfoErrorButton.ToolTipText = "Affichage des dernières erreurs survenues à l'exécution du programme..."
        '
        'StatusInfoOptionButton
        '
        Me.StatusInfoOptionButton.AutoToolTip = False
        Me.StatusInfoOptionButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StatusInfoOptionButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoOptionServerList, Me.StatusInfoOptionSeparator1, Me.StatusInfoOptionAutoLoad, Me.StatusInfoOptionAutoOpen})
        Me.StatusInfoOptionButton.Image = My.Resources.Resources.Wrench
        Me.StatusInfoOptionButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StatusInfoOptionButton.Name = "StatusInfoOptionButton"
        Me.StatusInfoOptionButton.Size = New System.Drawing.Size(29, 20)
        Me.StatusInfoOptionButton.ToolTipText = "Gestion des options"
        '
        'StatusInfoOptionServerList
        '
        Me.StatusInfoOptionServerList.Image = My.Resources.Resources.Category
        Me.StatusInfoOptionServerList.Name = "StatusInfoOptionServerList"
        Me.StatusInfoOptionServerList.Size = New System.Drawing.Size(304, 22)
        Me.StatusInfoOptionServerList.Text = "Liste des serveurs par défaut..."
        Me.StatusInfoOptionServerList.ToolTipText = "Modifier la liste des serveurs..."
        '
        'StatusInfoOptionSeparator1
        '
        Me.StatusInfoOptionSeparator1.Name = "StatusInfoOptionSeparator1"
        Me.StatusInfoOptionSeparator1.Size = New System.Drawing.Size(301, 6)
        '
        'StatusInfoOptionAutoLoad
        '
        Me.StatusInfoOptionAutoLoad.Name = "StatusInfoOptionAutoLoad"
        Me.StatusInfoOptionAutoLoad.Size = New System.Drawing.Size(304, 22)
        Me.StatusInfoOptionAutoLoad.Text = "Charger automatiquement la liste des Bases"
        Me.StatusInfoOptionAutoLoad.ToolTipText = "A l'ouverture de l'écran..."
        '
        'StatusInfoOptionAutoOpen
        '
        Me.StatusInfoOptionAutoOpen.Name = "StatusInfoOptionAutoOpen"
        Me.StatusInfoOptionAutoOpen.Size = New System.Drawing.Size(304, 22)
        Me.StatusInfoOptionAutoOpen.Text = "Ouvrir la dernière base consultée"
        Me.StatusInfoOptionAutoOpen.ToolTipText = "A l'ouverture de l'écran..."
        '
        'StatusInfoLabel
        '
        Me.StatusInfoLabel.Name = "StatusInfoLabel"
        Me.StatusInfoLabel.Size = New System.Drawing.Size(91, 20)
        Me.StatusInfoLabel.Text = "                            "
        '
        'ToolMainCommand
        '
        Me.ToolMainCommand.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolMainCommand.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolMainCommand.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.ToolMainCommand.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolMainCommandAccess, Me.ToolMainCommandDB, Me.ToolMainCommandData, Me.ToolStripSeparator1, Me.ToolMainCommandExit, Me.ToolMainCommandDisplay, Me.ToolMainCommandAdmin, Me.ButtonHelp})
        Me.ToolMainCommand.Location = New System.Drawing.Point(3, 3)
        Me.ToolMainCommand.Name = "ToolMainCommand"
        Me.ToolMainCommand.Size = New System.Drawing.Size(63, 516)
        Me.ToolMainCommand.TabIndex = 43
        '
        'ToolMainCommandAccess
        '
        Me.ToolMainCommandAccess.Image = CType(resources.GetObject("ToolMainCommandAccess.Image"), System.Drawing.Image)
        Me.ToolMainCommandAccess.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMainCommandAccess.Name = "ToolMainCommandAccess"
        Me.ToolMainCommandAccess.Size = New System.Drawing.Size(60, 67)
        Me.ToolMainCommandAccess.Text = "Accès"
        Me.ToolMainCommandAccess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolMainCommandAccess.ToolTipText = "Accès distant à Contact Manager"
        '
        'ToolMainCommandDB
        '
        Me.ToolMainCommandDB.Enabled = False
        Me.ToolMainCommandDB.Image = CType(resources.GetObject("ToolMainCommandDB.Image"), System.Drawing.Image)
        Me.ToolMainCommandDB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMainCommandDB.Name = "ToolMainCommandDB"
        Me.ToolMainCommandDB.Size = New System.Drawing.Size(60, 67)
        Me.ToolMainCommandDB.Text = "Base"
        Me.ToolMainCommandDB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolMainCommandDB.ToolTipText = "Liste des Bases accessibles"
        '
        'ToolMainCommandData
        '
        Me.ToolMainCommandData.Enabled = False
        Me.ToolMainCommandData.Image = CType(resources.GetObject("ToolMainCommandData.Image"), System.Drawing.Image)
        Me.ToolMainCommandData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMainCommandData.Name = "ToolMainCommandData"
        Me.ToolMainCommandData.Size = New System.Drawing.Size(60, 67)
        Me.ToolMainCommandData.Text = "Données"
        Me.ToolMainCommandData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolMainCommandData.ToolTipText = "Listes des Catégories et Enregistrements"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(60, 6)
        '
        'ToolMainCommandExit
        '
        Me.ToolMainCommandExit.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolMainCommandExit.Image = CType(resources.GetObject("ToolMainCommandExit.Image"), System.Drawing.Image)
        Me.ToolMainCommandExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMainCommandExit.Name = "ToolMainCommandExit"
        Me.ToolMainCommandExit.Size = New System.Drawing.Size(60, 67)
        Me.ToolMainCommandExit.Text = "Fermer"
        Me.ToolMainCommandExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolMainCommandExit.ToolTipText = "Ferme la connexion et quitte l'écran"
        '
        'ToolMainCommandDisplay
        '
        Me.ToolMainCommandDisplay.Enabled = False
        Me.ToolMainCommandDisplay.Image = CType(resources.GetObject("ToolMainCommandDisplay.Image"), System.Drawing.Image)
        Me.ToolMainCommandDisplay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMainCommandDisplay.Name = "ToolMainCommandDisplay"
        Me.ToolMainCommandDisplay.Size = New System.Drawing.Size(60, 67)
        Me.ToolMainCommandDisplay.Text = "Affichage"
        Me.ToolMainCommandDisplay.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolMainCommandDisplay.ToolTipText = "Affichage d'un Enregistrement"
        '
        'ToolMainCommandAdmin
        '
        Me.ToolMainCommandAdmin.Image = My.Resources.Resources.ComputerAdmin_x32
        Me.ToolMainCommandAdmin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMainCommandAdmin.Name = "ToolMainCommandAdmin"
        Me.ToolMainCommandAdmin.Size = New System.Drawing.Size(60, 67)
        Me.ToolMainCommandAdmin.Text = "Admin."
        Me.ToolMainCommandAdmin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolMainCommandAdmin.ToolTipText = "Affichage de l'écran d'Administration distante"
        Me.ToolMainCommandAdmin.Visible = False
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonHelp.Image = CType(resources.GetObject("ButtonHelp.Image"), System.Drawing.Image)
        Me.ButtonHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(60, 67)
        Me.ButtonHelp.Text = "Aide"
        Me.ButtonHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonHelp.ToolTipText = "Affichage de la page Web d'information sur l'utilisation Réseau"
        '
        'TabNetworkDB
        '
        Me.TabNetworkDB.Controls.Add(Me.TabPageNetworkAccess)
        Me.TabNetworkDB.Controls.Add(Me.TabPageDBlist)
        Me.TabNetworkDB.Controls.Add(Me.TabPageNetworkCategories)
        Me.TabNetworkDB.Controls.Add(Me.TabPageNetworkDisplay)
        Me.TabNetworkDB.Controls.Add(Me.TabPageNetworkProperties)
        Me.TabNetworkDB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabNetworkDB.Location = New System.Drawing.Point(66, 3)
        Me.TabNetworkDB.Name = "TabNetworkDB"
        Me.TabNetworkDB.SelectedIndex = 0
        Me.TabNetworkDB.Size = New System.Drawing.Size(695, 516)
        Me.TabNetworkDB.TabIndex = 44
        '
        'TabPageNetworkAccess
        '
        Me.TabPageNetworkAccess.BackColor = System.Drawing.Color.Transparent
        Me.TabPageNetworkAccess.Controls.Add(Me.LabelHelpNetwork)
        Me.TabPageNetworkAccess.Controls.Add(Me.ButtonAdminServer)
        Me.TabPageNetworkAccess.Controls.Add(Me.LabelTitleServer)
        Me.TabPageNetworkAccess.Controls.Add(Me.TextPort)
        Me.TabPageNetworkAccess.Controls.Add(Me.LabelSeparator)
        Me.TabPageNetworkAccess.Controls.Add(Me.ButtonCheckServer)
        Me.TabPageNetworkAccess.Controls.Add(Me.TextServer)
        Me.TabPageNetworkAccess.Controls.Add(Me.ListServer)
        Me.TabPageNetworkAccess.Controls.Add(Me.LabelTitleHostList)
        Me.TabPageNetworkAccess.Location = New System.Drawing.Point(4, 22)
        Me.TabPageNetworkAccess.Name = "TabPageNetworkAccess"
        Me.TabPageNetworkAccess.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageNetworkAccess.Size = New System.Drawing.Size(687, 490)
        Me.TabPageNetworkAccess.TabIndex = 0
        Me.TabPageNetworkAccess.Text = "Login"
        '
        'LabelHelpNetwork
        '
        Me.LabelHelpNetwork.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHelpNetwork.AutoEllipsis = True
        Me.LabelHelpNetwork.BackColor = System.Drawing.Color.Transparent
        Me.LabelHelpNetwork.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelHelpNetwork.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LabelHelpNetwork.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LabelHelpNetwork.Location = New System.Drawing.Point(23, 13)
        Me.LabelHelpNetwork.Name = "LabelHelpNetwork"
        Me.LabelHelpNetwork.Size = New System.Drawing.Size(646, 215)
        Me.LabelHelpNetwork.TabIndex = 9
        Me.LabelHelpNetwork.Text = resources.GetString("LabelHelpNetwork.Text")
        Me.LabelHelpNetwork.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelTitleServer
        '
        Me.LabelTitleServer.AutoEllipsis = True
        Me.LabelTitleServer.BackColor = System.Drawing.Color.Transparent
        Me.LabelTitleServer.Location = New System.Drawing.Point(23, 376)
        Me.LabelTitleServer.Name = "LabelTitleServer"
        Me.LabelTitleServer.Size = New System.Drawing.Size(121, 18)
        Me.LabelTitleServer.TabIndex = 7
        Me.LabelTitleServer.Text = "Nom de l'Ordinateur :"
        Me.LabelTitleServer.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelSeparator
        '
        Me.LabelSeparator.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSeparator.Location = New System.Drawing.Point(532, 376)
        Me.LabelSeparator.Name = "LabelSeparator"
        Me.LabelSeparator.Size = New System.Drawing.Size(14, 17)
        Me.LabelSeparator.TabIndex = 5
        Me.LabelSeparator.Text = ":"
        Me.LabelSeparator.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListServer
        '
        Me.ListServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListServer.FormattingEnabled = True
        Me.ListServer.Items.AddRange(New Object() {"localhost"})
        Me.ListServer.Location = New System.Drawing.Point(23, 272)
        Me.ListServer.Margin = New System.Windows.Forms.Padding(5)
        Me.ListServer.MultiColumn = True
        Me.ListServer.Name = "ListServer"
        Me.ListServer.Size = New System.Drawing.Size(574, 95)
        Me.ListServer.Sorted = True
        Me.ListServer.TabIndex = 1
        '
        'LabelTitleHostList
        '
        Me.LabelTitleHostList.AutoSize = True
        Me.LabelTitleHostList.BackColor = System.Drawing.Color.Transparent
        Me.LabelTitleHostList.Location = New System.Drawing.Point(6, 254)
        Me.LabelTitleHostList.Name = "LabelTitleHostList"
        Me.LabelTitleHostList.Size = New System.Drawing.Size(344, 13)
        Me.LabelTitleHostList.TabIndex = 0
        Me.LabelTitleHostList.Text = "Sélectionnez ou saisissez un ordinateur distant avec Contact Manager :"
        '
        'TabPageDBlist
        '
        Me.TabPageDBlist.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPageDBlist.Controls.Add(Me.ButtonAdminDBcontent)
        Me.TabPageDBlist.Controls.Add(Me.ButtonDisplayDBcontent)
        Me.TabPageDBlist.Controls.Add(Me.ListViewInfoDB)
        Me.TabPageDBlist.Controls.Add(Me.ListViewRemoteDB)
        Me.TabPageDBlist.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDBlist.Name = "TabPageDBlist"
        Me.TabPageDBlist.Padding = New System.Windows.Forms.Padding(10)
        Me.TabPageDBlist.Size = New System.Drawing.Size(687, 490)
        Me.TabPageDBlist.TabIndex = 1
        Me.TabPageDBlist.Text = "DB"
        '
        'ListViewInfoDB
        '
        Me.ListViewInfoDB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewInfoDB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewInfoDB.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnInformation, Me.ColumnValue})
        Me.ListViewInfoDB.Enabled = False
        Me.ListViewInfoDB.FullRowSelect = True
        Me.ListViewInfoDB.GridLines = True
        ListViewGroup23.Header = "Détails sur la base de données sélectionnée"
        ListViewGroup23.Name = "ListViewGroupInfo"
        ListViewGroup24.Header = "Dates"
        ListViewGroup24.Name = "ListViewGroupDate"
        ListViewGroup25.Header = "Nombre d'enregistrements"
        ListViewGroup25.Name = "ListViewGroupCount"
        Me.ListViewInfoDB.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup23, ListViewGroup24, ListViewGroup25})
        Me.ListViewInfoDB.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        ListViewItem24.Group = ListViewGroup23
        ListViewItem25.Group = ListViewGroup23
        ListViewItem26.Group = ListViewGroup24
        ListViewItem27.Group = ListViewGroup24
        ListViewItem28.Group = ListViewGroup24
        ListViewItem29.Group = ListViewGroup25
        ListViewItem30.Group = ListViewGroup25
        ListViewItem31.Group = ListViewGroup25
        ListViewItem32.Group = ListViewGroup25
        Me.ListViewInfoDB.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem24, ListViewItem25, ListViewItem26, ListViewItem27, ListViewItem28, ListViewItem29, ListViewItem30, ListViewItem31, ListViewItem32})
        Me.ListViewInfoDB.Location = New System.Drawing.Point(221, 13)
        Me.ListViewInfoDB.MultiSelect = False
        Me.ListViewInfoDB.Name = "ListViewInfoDB"
        Me.ListViewInfoDB.ShowItemToolTips = True
        Me.ListViewInfoDB.Size = New System.Drawing.Size(453, 464)
        Me.ListViewInfoDB.TabIndex = 38
        Me.ListViewInfoDB.UseCompatibleStateImageBehavior = False
        Me.ListViewInfoDB.View = System.Windows.Forms.View.Details
        '
        'ColumnInformation
        '
        Me.ColumnInformation.Text = "Information"
        Me.ColumnInformation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnInformation.Width = 100
        '
        'ColumnValue
        '
        Me.ColumnValue.Text = "Valeur"
        Me.ColumnValue.Width = 280
        '
        'ListViewRemoteDB
        '
        Me.ListViewRemoteDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListViewRemoteDB.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnDB})
        Me.ListViewRemoteDB.FullRowSelect = True
        Me.ListViewRemoteDB.GridLines = True
        ListViewGroup26.Header = "Base(s) avec mot de passe"
        ListViewGroup26.Name = "ListGroupUnathorized"
        ListViewGroup27.Header = "Bases(s) en accès libre"
        ListViewGroup27.Name = "ListGroupAuthorized"
        Me.ListViewRemoteDB.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup26, ListViewGroup27})
        Me.ListViewRemoteDB.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewRemoteDB.HideSelection = False
        Me.ListViewRemoteDB.Location = New System.Drawing.Point(10, 13)
        Me.ListViewRemoteDB.MultiSelect = False
        Me.ListViewRemoteDB.Name = "ListViewRemoteDB"
        Me.ListViewRemoteDB.ShowItemToolTips = True
        Me.ListViewRemoteDB.Size = New System.Drawing.Size(202, 413)
        Me.ListViewRemoteDB.SmallImageList = Me.ImageListPassword
        Me.ListViewRemoteDB.TabIndex = 37
        Me.ListViewRemoteDB.UseCompatibleStateImageBehavior = False
        Me.ListViewRemoteDB.View = System.Windows.Forms.View.Details
        '
        'ColumnDB
        '
        Me.ColumnDB.Text = "Database"
        Me.ColumnDB.Width = 170
        '
        'TabPageNetworkCategories
        '
        Me.TabPageNetworkCategories.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPageNetworkCategories.Controls.Add(Me.PanelRemoteData)
        Me.TabPageNetworkCategories.Controls.Add(Me.CheckAllOrNot)
        Me.TabPageNetworkCategories.Controls.Add(Me.ListViewRemoteDomains)
        Me.TabPageNetworkCategories.Controls.Add(Me.ButtonRemoteRecordSearch)
        Me.TabPageNetworkCategories.Controls.Add(Me.ListViewRemoteCategories)
        Me.TabPageNetworkCategories.Controls.Add(Me.ButtonRemoteRecordList)
        Me.TabPageNetworkCategories.Location = New System.Drawing.Point(4, 22)
        Me.TabPageNetworkCategories.Name = "TabPageNetworkCategories"
        Me.TabPageNetworkCategories.Padding = New System.Windows.Forms.Padding(10)
        Me.TabPageNetworkCategories.Size = New System.Drawing.Size(687, 490)
        Me.TabPageNetworkCategories.TabIndex = 2
        Me.TabPageNetworkCategories.Text = "Data"
        '
        'PanelRemoteData
        '
        Me.PanelRemoteData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelRemoteData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelRemoteData.Controls.Add(Me.DataGridRemoteData)
        Me.PanelRemoteData.Controls.Add(Me.ToolCommandTable)
        Me.PanelRemoteData.Location = New System.Drawing.Point(253, 13)
        Me.PanelRemoteData.Name = "PanelRemoteData"
        Me.PanelRemoteData.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelRemoteData.Size = New System.Drawing.Size(421, 464)
        Me.PanelRemoteData.TabIndex = 44
        '
        'DataGridRemoteData
        '
        Me.DataGridRemoteData.AllowUserToAddRows = False
        Me.DataGridRemoteData.AllowUserToDeleteRows = False
        Me.DataGridRemoteData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridRemoteData.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridRemoteData.BackgroundColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.DataGridRemoteData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridRemoteData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridRemoteData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridRemoteData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridRemoteData.Location = New System.Drawing.Point(3, 28)
        Me.DataGridRemoteData.MultiSelect = False
        Me.DataGridRemoteData.Name = "DataGridRemoteData"
        Me.DataGridRemoteData.ReadOnly = True
        Me.DataGridRemoteData.RowTemplate.Height = 24
        Me.DataGridRemoteData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridRemoteData.Size = New System.Drawing.Size(413, 431)
        Me.DataGridRemoteData.StandardTab = True
        Me.DataGridRemoteData.TabIndex = 41
        '
        'ToolCommandTable
        '
        Me.ToolCommandTable.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonViewRecord, Me.ButtonImportRecord, Me.Separator1, Me.ButtonExportTable, Me.LabelRecordCount, Me.Separator2, Me.ButtonSearchTable})
        Me.ToolCommandTable.Location = New System.Drawing.Point(3, 3)
        Me.ToolCommandTable.Name = "ToolCommandTable"
        Me.ToolCommandTable.Size = New System.Drawing.Size(413, 25)
        Me.ToolCommandTable.TabIndex = 42
        '
        'ButtonViewRecord
        '
        Me.ButtonViewRecord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonViewRecord.Image = My.Resources.Resources.dataSelect
        Me.ButtonViewRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonViewRecord.Name = "ButtonViewRecord"
        Me.ButtonViewRecord.Size = New System.Drawing.Size(23, 22)
        Me.ButtonViewRecord.Text = "Consulter"
        Me.ButtonViewRecord.ToolTipText = "Consulter les détails de l'enregistrement sélectioné"
        '
        'ButtonImportRecord
        '
        Me.ButtonImportRecord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonImportRecord.Image = My.Resources.Resources.dataImport
        Me.ButtonImportRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonImportRecord.Name = "ButtonImportRecord"
        Me.ButtonImportRecord.Size = New System.Drawing.Size(23, 22)
        Me.ButtonImportRecord.Text = "Importer"
        Me.ButtonImportRecord.ToolTipText = "Importer dans une base le(s) enregistrement(s) sélectionné(s)"
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        Me.Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonExportTable
        '
        Me.ButtonExportTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonExportTable.Image = My.Resources.Resources.dataExport
        Me.ButtonExportTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonExportTable.Name = "ButtonExportTable"
        Me.ButtonExportTable.Size = New System.Drawing.Size(23, 22)
        Me.ButtonExportTable.Text = "Exporter"
        Me.ButtonExportTable.ToolTipText = "Exporter le contenu du tableau dans un fichier"
        '
        'LabelRecordCount
        '
        Me.LabelRecordCount.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LabelRecordCount.Name = "LabelRecordCount"
        Me.LabelRecordCount.Size = New System.Drawing.Size(13, 22)
        Me.LabelRecordCount.Text = "0"
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        Me.Separator2.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonSearchTable
        '
        Me.ButtonSearchTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonSearchTable.Image = My.Resources.Resources.Search
        Me.ButtonSearchTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonSearchTable.Name = "ButtonSearchTable"
        Me.ButtonSearchTable.Size = New System.Drawing.Size(23, 22)
        Me.ButtonSearchTable.ToolTipText = "Recherche dans le contenu du tableau..."
        '
        'ListViewRemoteDomains
        '
        Me.ListViewRemoteDomains.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnDomain, Me.ColumnDomainCount})
        Me.ListViewRemoteDomains.Enabled = False
        Me.ListViewRemoteDomains.FullRowSelect = True
        ListViewGroup28.Header = "Choix d'un Domaine de Données"
        ListViewGroup28.Name = "ListViewGroupDomains"
        Me.ListViewRemoteDomains.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup28})
        Me.ListViewRemoteDomains.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewRemoteDomains.HideSelection = False
        ListViewItem33.Group = ListViewGroup28
        ListViewItem34.Group = ListViewGroup28
        ListViewItem35.Group = ListViewGroup28
        ListViewItem36.Group = ListViewGroup28
        Me.ListViewRemoteDomains.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem33, ListViewItem34, ListViewItem35, ListViewItem36})
        Me.ListViewRemoteDomains.Location = New System.Drawing.Point(13, 13)
        Me.ListViewRemoteDomains.MultiSelect = False
        Me.ListViewRemoteDomains.Name = "ListViewRemoteDomains"
        Me.ListViewRemoteDomains.ShowItemToolTips = True
        Me.ListViewRemoteDomains.Size = New System.Drawing.Size(233, 112)
        Me.ListViewRemoteDomains.TabIndex = 39
        Me.ListViewRemoteDomains.UseCompatibleStateImageBehavior = False
        Me.ListViewRemoteDomains.View = System.Windows.Forms.View.Details
        '
        'ColumnDomain
        '
        Me.ColumnDomain.Text = "Information"
        Me.ColumnDomain.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnDomain.Width = 100
        '
        'ColumnDomainCount
        '
        Me.ColumnDomainCount.Text = "Valeur"
        Me.ColumnDomainCount.Width = 90
        '
        'ListViewRemoteCategories
        '
        Me.ListViewRemoteCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListViewRemoteCategories.CheckBoxes = True
        Me.ListViewRemoteCategories.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderCategory})
        Me.ListViewRemoteCategories.FullRowSelect = True
        ListViewGroup29.Header = "Filtrer par Catégorie(s)"
        ListViewGroup29.Name = "ListViewGroupCategories"
        Me.ListViewRemoteCategories.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup29})
        Me.ListViewRemoteCategories.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewRemoteCategories.Location = New System.Drawing.Point(14, 131)
        Me.ListViewRemoteCategories.Name = "ListViewRemoteCategories"
        Me.ListViewRemoteCategories.ShowItemToolTips = True
        Me.ListViewRemoteCategories.Size = New System.Drawing.Size(199, 346)
        Me.ListViewRemoteCategories.TabIndex = 40
        Me.ListViewRemoteCategories.UseCompatibleStateImageBehavior = False
        Me.ListViewRemoteCategories.View = System.Windows.Forms.View.Details
        '
        'ColumnHeaderCategory
        '
        Me.ColumnHeaderCategory.Text = "Information"
        Me.ColumnHeaderCategory.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeaderCategory.Width = 160
        '
        'TabPageNetworkDisplay
        '
        Me.TabPageNetworkDisplay.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPageNetworkDisplay.Controls.Add(Me.BrowserResult)
        Me.TabPageNetworkDisplay.Location = New System.Drawing.Point(4, 22)
        Me.TabPageNetworkDisplay.Name = "TabPageNetworkDisplay"
        Me.TabPageNetworkDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageNetworkDisplay.Size = New System.Drawing.Size(687, 490)
        Me.TabPageNetworkDisplay.TabIndex = 3
        Me.TabPageNetworkDisplay.Text = "Record"
        '
        'BrowserResult
        '
        Me.BrowserResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BrowserResult.Location = New System.Drawing.Point(3, 3)
        Me.BrowserResult.MinimumSize = New System.Drawing.Size(20, 20)
        Me.BrowserResult.Name = "BrowserResult"
        Me.BrowserResult.Size = New System.Drawing.Size(681, 484)
        Me.BrowserResult.TabIndex = 3
        '
        'TabPageNetworkProperties
        '
        Me.TabPageNetworkProperties.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPageNetworkProperties.Controls.Add(Me.GroupNetworkConf)
        Me.TabPageNetworkProperties.Location = New System.Drawing.Point(4, 22)
        Me.TabPageNetworkProperties.Name = "TabPageNetworkProperties"
        Me.TabPageNetworkProperties.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageNetworkProperties.Size = New System.Drawing.Size(687, 490)
        Me.TabPageNetworkProperties.TabIndex = 4
        Me.TabPageNetworkProperties.Text = "Propriétés"
        '
        'GroupNetworkConf
        '
        Me.GroupNetworkConf.Controls.Add(Me.ButtonNetworkLogs)
        Me.GroupNetworkConf.Controls.Add(Me.ButtonNetworkUserList)
        Me.GroupNetworkConf.Controls.Add(Me.GroupServer)
        Me.GroupNetworkConf.Controls.Add(Me.GroupBackup)
        Me.GroupNetworkConf.Controls.Add(Me.GroupDatabase)
        Me.GroupNetworkConf.Controls.Add(Me.ButtonNetworkConfSave)
        Me.GroupNetworkConf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupNetworkConf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupNetworkConf.Location = New System.Drawing.Point(3, 3)
        Me.GroupNetworkConf.Name = "GroupNetworkConf"
        Me.GroupNetworkConf.Padding = New System.Windows.Forms.Padding(10)
        Me.GroupNetworkConf.Size = New System.Drawing.Size(681, 484)
        Me.GroupNetworkConf.TabIndex = 40
        Me.GroupNetworkConf.TabStop = False
        Me.GroupNetworkConf.Text = " Configuration de Contact Manager Server, sur l'ordinateur distant "
        '
        'GroupServer
        '
        Me.GroupServer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupServer.BackColor = System.Drawing.Color.Transparent
        Me.GroupServer.Controls.Add(Me.LabelNetworkWebFolder)
        Me.GroupServer.Controls.Add(Me.TextNetworkWebFolder)
        Me.GroupServer.Controls.Add(Me.LabelNetworkConfPort)
        Me.GroupServer.Controls.Add(Me.TextNetworkConfPort)
        Me.GroupServer.Controls.Add(Me.CheckNetworkConfSetTrace)
        Me.GroupServer.Controls.Add(Me.LabelRemoteHost)
        Me.GroupServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupServer.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GroupServer.Location = New System.Drawing.Point(3, 286)
        Me.GroupServer.Name = "GroupServer"
        Me.GroupServer.Size = New System.Drawing.Size(598, 185)
        Me.GroupServer.TabIndex = 41
        Me.GroupServer.TabStop = False
        Me.GroupServer.Text = "Serveur"
        '
        'LabelNetworkWebFolder
        '
        Me.LabelNetworkWebFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNetworkWebFolder.AutoEllipsis = True
        Me.LabelNetworkWebFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNetworkWebFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNetworkWebFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelNetworkWebFolder.Location = New System.Drawing.Point(8, 54)
        Me.LabelNetworkWebFolder.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelNetworkWebFolder.Name = "LabelNetworkWebFolder"
        Me.LabelNetworkWebFolder.Size = New System.Drawing.Size(578, 19)
        Me.LabelNetworkWebFolder.TabIndex = 50
        Me.LabelNetworkWebFolder.Text = "Dossier Web du serveur et d'échanges de fichiers :"
        Me.LabelNetworkWebFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextNetworkWebFolder
        '
        Me.TextNetworkWebFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNetworkWebFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNetworkWebFolder.Location = New System.Drawing.Point(9, 75)
        Me.TextNetworkWebFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.TextNetworkWebFolder.Name = "TextNetworkWebFolder"
        Me.TextNetworkWebFolder.Size = New System.Drawing.Size(577, 20)
        Me.TextNetworkWebFolder.TabIndex = 49
        Me.TextNetworkWebFolder.Text = "C:\ProgramData\GALRIZO-software.com\Contact Manager Server\www\"
        '
        'LabelNetworkConfPort
        '
        Me.LabelNetworkConfPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNetworkConfPort.AutoEllipsis = True
        Me.LabelNetworkConfPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNetworkConfPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNetworkConfPort.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelNetworkConfPort.Location = New System.Drawing.Point(9, 147)
        Me.LabelNetworkConfPort.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelNetworkConfPort.Name = "LabelNetworkConfPort"
        Me.LabelNetworkConfPort.Size = New System.Drawing.Size(518, 34)
        Me.LabelNetworkConfPort.TabIndex = 47
        Me.LabelNetworkConfPort.Text = "Port réseau pour les échanges. Attention, sa modification nécessite une nouvelle " & _
    "connexion sur l'ordinateur distant :"
        Me.LabelNetworkConfPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckNetworkConfSetTrace
        '
        Me.CheckNetworkConfSetTrace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckNetworkConfSetTrace.AutoEllipsis = True
        Me.CheckNetworkConfSetTrace.Checked = True
        Me.CheckNetworkConfSetTrace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckNetworkConfSetTrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckNetworkConfSetTrace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckNetworkConfSetTrace.Location = New System.Drawing.Point(7, 20)
        Me.CheckNetworkConfSetTrace.Name = "CheckNetworkConfSetTrace"
        Me.CheckNetworkConfSetTrace.Size = New System.Drawing.Size(434, 22)
        Me.CheckNetworkConfSetTrace.TabIndex = 48
        Me.CheckNetworkConfSetTrace.Text = "Activer l'enregistrement des traces d'activités "
        Me.CheckNetworkConfSetTrace.UseVisualStyleBackColor = True
        '
        'LabelRemoteHost
        '
        Me.LabelRemoteHost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelRemoteHost.AutoEllipsis = True
        Me.LabelRemoteHost.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.LabelRemoteHost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelRemoteHost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRemoteHost.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LabelRemoteHost.Location = New System.Drawing.Point(449, 20)
        Me.LabelRemoteHost.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelRemoteHost.Name = "LabelRemoteHost"
        Me.LabelRemoteHost.Size = New System.Drawing.Size(137, 23)
        Me.LabelRemoteHost.TabIndex = 43
        Me.LabelRemoteHost.Text = "localhost"
        Me.LabelRemoteHost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBackup
        '
        Me.GroupBackup.BackColor = System.Drawing.Color.Transparent
        Me.GroupBackup.Controls.Add(Me.LabelNetworkConfFolderBackup)
        Me.GroupBackup.Controls.Add(Me.TextNetworkConfFolderBackup)
        Me.GroupBackup.Controls.Add(Me.LabelNetworkConfAutoBackupValue)
        Me.GroupBackup.Controls.Add(Me.CheckNetworkConfSetAutoBackup)
        Me.GroupBackup.Controls.Add(Me.NetworkConfNumberAutoBackup)
        Me.GroupBackup.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBackup.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GroupBackup.Location = New System.Drawing.Point(10, 149)
        Me.GroupBackup.Name = "GroupBackup"
        Me.GroupBackup.Size = New System.Drawing.Size(661, 125)
        Me.GroupBackup.TabIndex = 52
        Me.GroupBackup.TabStop = False
        Me.GroupBackup.Text = "Sauvegarde"
        '
        'LabelNetworkConfFolderBackup
        '
        Me.LabelNetworkConfFolderBackup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNetworkConfFolderBackup.AutoEllipsis = True
        Me.LabelNetworkConfFolderBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNetworkConfFolderBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNetworkConfFolderBackup.Location = New System.Drawing.Point(10, 74)
        Me.LabelNetworkConfFolderBackup.Name = "LabelNetworkConfFolderBackup"
        Me.LabelNetworkConfFolderBackup.Size = New System.Drawing.Size(638, 18)
        Me.LabelNetworkConfFolderBackup.TabIndex = 49
        Me.LabelNetworkConfFolderBackup.Text = "Dossier de destination des Sauvegardes globales :"
        Me.LabelNetworkConfFolderBackup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelNetworkConfAutoBackupValue
        '
        Me.LabelNetworkConfAutoBackupValue.AutoEllipsis = True
        Me.LabelNetworkConfAutoBackupValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNetworkConfAutoBackupValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNetworkConfAutoBackupValue.Location = New System.Drawing.Point(455, 26)
        Me.LabelNetworkConfAutoBackupValue.Name = "LabelNetworkConfAutoBackupValue"
        Me.LabelNetworkConfAutoBackupValue.Size = New System.Drawing.Size(14, 36)
        Me.LabelNetworkConfAutoBackupValue.TabIndex = 32
        Me.LabelNetworkConfAutoBackupValue.Text = "6"
        Me.LabelNetworkConfAutoBackupValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckNetworkConfSetAutoBackup
        '
        Me.CheckNetworkConfSetAutoBackup.AutoEllipsis = True
        Me.CheckNetworkConfSetAutoBackup.Checked = True
        Me.CheckNetworkConfSetAutoBackup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckNetworkConfSetAutoBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckNetworkConfSetAutoBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckNetworkConfSetAutoBackup.Location = New System.Drawing.Point(11, 26)
        Me.CheckNetworkConfSetAutoBackup.Name = "CheckNetworkConfSetAutoBackup"
        Me.CheckNetworkConfSetAutoBackup.Size = New System.Drawing.Size(438, 36)
        Me.CheckNetworkConfSetAutoBackup.TabIndex = 30
        Me.CheckNetworkConfSetAutoBackup.Text = "Sauvegarde automatique suivant une rotation, réalisée avant l'ouverture d'une bas" & _
    "e :"
        Me.CheckNetworkConfSetAutoBackup.UseVisualStyleBackColor = True
        '
        'NetworkConfNumberAutoBackup
        '
        Me.NetworkConfNumberAutoBackup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NetworkConfNumberAutoBackup.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NetworkConfNumberAutoBackup.Location = New System.Drawing.Point(475, 22)
        Me.NetworkConfNumberAutoBackup.Name = "NetworkConfNumberAutoBackup"
        Me.NetworkConfNumberAutoBackup.Size = New System.Drawing.Size(177, 45)
        Me.NetworkConfNumberAutoBackup.TabIndex = 31
        Me.NetworkConfNumberAutoBackup.Value = 6
        '
        'GroupDatabase
        '
        Me.GroupDatabase.BackColor = System.Drawing.Color.Transparent
        Me.GroupDatabase.Controls.Add(Me.LabelNetworkConfNew2)
        Me.GroupDatabase.Controls.Add(Me.TextNetworkConfPasswordOld)
        Me.GroupDatabase.Controls.Add(Me.LabelNetworkConfNew1)
        Me.GroupDatabase.Controls.Add(Me.LabelNetworkConfOld)
        Me.GroupDatabase.Controls.Add(Me.LabelNetworkConfPasword)
        Me.GroupDatabase.Controls.Add(Me.TextNetworkConfPasswordNew1)
        Me.GroupDatabase.Controls.Add(Me.LabelNetworkConfFolder)
        Me.GroupDatabase.Controls.Add(Me.TextNetworkConfPasswordNew2)
        Me.GroupDatabase.Controls.Add(Me.TextNetworkConfFolder)
        Me.GroupDatabase.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupDatabase.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GroupDatabase.Location = New System.Drawing.Point(10, 24)
        Me.GroupDatabase.Name = "GroupDatabase"
        Me.GroupDatabase.Size = New System.Drawing.Size(661, 125)
        Me.GroupDatabase.TabIndex = 51
        Me.GroupDatabase.TabStop = False
        Me.GroupDatabase.Text = "Bases de Données"
        '
        'LabelNetworkConfNew2
        '
        Me.LabelNetworkConfNew2.AutoEllipsis = True
        Me.LabelNetworkConfNew2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNetworkConfNew2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNetworkConfNew2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelNetworkConfNew2.Location = New System.Drawing.Point(437, 94)
        Me.LabelNetworkConfNew2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelNetworkConfNew2.Name = "LabelNetworkConfNew2"
        Me.LabelNetworkConfNew2.Size = New System.Drawing.Size(67, 19)
        Me.LabelNetworkConfNew2.TabIndex = 45
        Me.LabelNetworkConfNew2.Text = "Confirmer :"
        Me.LabelNetworkConfNew2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextNetworkConfPasswordOld
        '
        Me.TextNetworkConfPasswordOld.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNetworkConfPasswordOld.Location = New System.Drawing.Point(68, 93)
        Me.TextNetworkConfPasswordOld.Name = "TextNetworkConfPasswordOld"
        Me.TextNetworkConfPasswordOld.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextNetworkConfPasswordOld.Size = New System.Drawing.Size(142, 20)
        Me.TextNetworkConfPasswordOld.TabIndex = 23
        '
        'LabelNetworkConfNew1
        '
        Me.LabelNetworkConfNew1.AutoEllipsis = True
        Me.LabelNetworkConfNew1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNetworkConfNew1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNetworkConfNew1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelNetworkConfNew1.Location = New System.Drawing.Point(215, 94)
        Me.LabelNetworkConfNew1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelNetworkConfNew1.Name = "LabelNetworkConfNew1"
        Me.LabelNetworkConfNew1.Size = New System.Drawing.Size(69, 19)
        Me.LabelNetworkConfNew1.TabIndex = 43
        Me.LabelNetworkConfNew1.Text = "Nouveau :"
        Me.LabelNetworkConfNew1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelNetworkConfOld
        '
        Me.LabelNetworkConfOld.AutoEllipsis = True
        Me.LabelNetworkConfOld.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNetworkConfOld.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNetworkConfOld.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelNetworkConfOld.Location = New System.Drawing.Point(9, 94)
        Me.LabelNetworkConfOld.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelNetworkConfOld.Name = "LabelNetworkConfOld"
        Me.LabelNetworkConfOld.Size = New System.Drawing.Size(53, 19)
        Me.LabelNetworkConfOld.TabIndex = 42
        Me.LabelNetworkConfOld.Text = "Ancien :"
        Me.LabelNetworkConfOld.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelNetworkConfPasword
        '
        Me.LabelNetworkConfPasword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNetworkConfPasword.AutoEllipsis = True
        Me.LabelNetworkConfPasword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNetworkConfPasword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNetworkConfPasword.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelNetworkConfPasword.Location = New System.Drawing.Point(10, 71)
        Me.LabelNetworkConfPasword.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelNetworkConfPasword.Name = "LabelNetworkConfPasword"
        Me.LabelNetworkConfPasword.Size = New System.Drawing.Size(638, 19)
        Me.LabelNetworkConfPasword.TabIndex = 25
        Me.LabelNetworkConfPasword.Text = "Mot de Passe d'accès pour l'administration du Contact Manager Server distant :"
        Me.LabelNetworkConfPasword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextNetworkConfPasswordNew1
        '
        Me.TextNetworkConfPasswordNew1.Location = New System.Drawing.Point(290, 93)
        Me.TextNetworkConfPasswordNew1.Name = "TextNetworkConfPasswordNew1"
        Me.TextNetworkConfPasswordNew1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextNetworkConfPasswordNew1.Size = New System.Drawing.Size(142, 21)
        Me.TextNetworkConfPasswordNew1.TabIndex = 24
        '
        'LabelNetworkConfFolder
        '
        Me.LabelNetworkConfFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelNetworkConfFolder.AutoEllipsis = True
        Me.LabelNetworkConfFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNetworkConfFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNetworkConfFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelNetworkConfFolder.Location = New System.Drawing.Point(11, 20)
        Me.LabelNetworkConfFolder.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelNetworkConfFolder.Name = "LabelNetworkConfFolder"
        Me.LabelNetworkConfFolder.Size = New System.Drawing.Size(641, 19)
        Me.LabelNetworkConfFolder.TabIndex = 41
        Me.LabelNetworkConfFolder.Text = "Dossier principal des bases de données. Attention, sa modification implique un red" & _
    "émarrage du Service distant :"
        Me.LabelNetworkConfFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextNetworkConfPasswordNew2
        '
        Me.TextNetworkConfPasswordNew2.Location = New System.Drawing.Point(510, 93)
        Me.TextNetworkConfPasswordNew2.Name = "TextNetworkConfPasswordNew2"
        Me.TextNetworkConfPasswordNew2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextNetworkConfPasswordNew2.Size = New System.Drawing.Size(142, 21)
        Me.TextNetworkConfPasswordNew2.TabIndex = 25
        '
        'TextNetworkConfFolder
        '
        Me.TextNetworkConfFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNetworkConfFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextNetworkConfFolder.Location = New System.Drawing.Point(12, 41)
        Me.TextNetworkConfFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.TextNetworkConfFolder.Name = "TextNetworkConfFolder"
        Me.TextNetworkConfFolder.Size = New System.Drawing.Size(640, 20)
        Me.TextNetworkConfFolder.TabIndex = 22
        Me.TextNetworkConfFolder.Text = "C:\ProgramData\GALRIZO-software.com\Contact Manager Server\"
        '
        'AddressBookClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 544)
        Me.Controls.Add(Me.TabNetworkDB)
        Me.Controls.Add(Me.ToolMainCommand)
        Me.Controls.Add(Me.StatusInfobar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(780, 565)
        Me.Name = "AddressBookClient"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "Accès Contact Manager sur le Réseau"
        Me.StatusInfobar.ResumeLayout(False)
        Me.StatusInfobar.PerformLayout()
        Me.ToolMainCommand.ResumeLayout(False)
        Me.ToolMainCommand.PerformLayout()
        Me.TabNetworkDB.ResumeLayout(False)
        Me.TabPageNetworkAccess.ResumeLayout(False)
        Me.TabPageNetworkAccess.PerformLayout()
        Me.TabPageDBlist.ResumeLayout(False)
        Me.TabPageNetworkCategories.ResumeLayout(False)
        Me.TabPageNetworkCategories.PerformLayout()
        Me.PanelRemoteData.ResumeLayout(False)
        Me.PanelRemoteData.PerformLayout()
        CType(Me.DataGridRemoteData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolCommandTable.ResumeLayout(False)
        Me.ToolCommandTable.PerformLayout()
        Me.TabPageNetworkDisplay.ResumeLayout(False)
        Me.TabPageNetworkProperties.ResumeLayout(False)
        Me.GroupNetworkConf.ResumeLayout(False)
        Me.GroupServer.ResumeLayout(False)
        Me.GroupServer.PerformLayout()
        Me.GroupBackup.ResumeLayout(False)
        Me.GroupBackup.PerformLayout()
        CType(Me.NetworkConfNumberAutoBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupDatabase.ResumeLayout(False)
        Me.GroupDatabase.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
