Partial Class ProductDialog
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductDialog))
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonAddImage = New System.Windows.Forms.Button()
        Me.ButtonClearImage = New System.Windows.Forms.Button()
        Me.TextWebSite = New System.Windows.Forms.LinkLabel()
        Me.ButtonWebEditLink = New System.Windows.Forms.Button()
        Me.ButtonCategorySelect = New System.Windows.Forms.Button()
        Me.ButtonWebClearLink = New System.Windows.Forms.Button()
        Me.ButtonStar4 = New System.Windows.Forms.Button()
        Me.ImageListStar = New System.Windows.Forms.ImageList(Me.components)
        Me.CheckPersonal = New System.Windows.Forms.CheckBox()
        Me.ButtonStar3 = New System.Windows.Forms.Button()
        Me.ButtonStar2 = New System.Windows.Forms.Button()
        Me.ButtonStar1 = New System.Windows.Forms.Button()
        Me.PicturePhoto = New System.Windows.Forms.PictureBox()
        Me.ContextMenuImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuImageLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuImageClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextTags = New System.Windows.Forms.TextBox()
        Me.ToolBarCommand = New System.Windows.Forms.ToolStrip()
        Me.ButtonIdentity = New System.Windows.Forms.ToolStripButton()
        Me.ButtonHistory = New System.Windows.Forms.ToolStripButton()
        Me.ButtonLink = New System.Windows.Forms.ToolStripButton()
        Me.Cancel_Button = New System.Windows.Forms.ToolStripButton()
        Me.OK_Button = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarCommandSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolBarName = New System.Windows.Forms.ToolStrip()
        Me.LabelProduct = New System.Windows.Forms.ToolStripLabel()
        Me.TextProduct = New System.Windows.Forms.ToolStripTextBox()
        Me.LabelReference = New System.Windows.Forms.ToolStripLabel()
        Me.TextReference = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolBarNameSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LabelPrice = New System.Windows.Forms.ToolStripLabel()
        Me.TextPrice = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolBarNameSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LabelTax = New System.Windows.Forms.ToolStripLabel()
        Me.TextTax = New System.Windows.Forms.ToolStripTextBox()
        Me.LabelPercentTax = New System.Windows.Forms.ToolStripLabel()
        Me.LabelDateChange = New System.Windows.Forms.ToolStripLabel()
        Me.ToolBarNameSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.LabelDateCreate = New System.Windows.Forms.ToolStripLabel()
        Me.TabProduct = New ControlTabLess.TabLessControl()
        Me.TabIdenty = New System.Windows.Forms.TabPage()
        Me.IdentityContainer = New System.Windows.Forms.SplitContainer()
        Me.LabelTags = New System.Windows.Forms.Label()
        Me.ComboCategory = New System.Windows.Forms.ComboBox()
        Me.LabelPhoto = New System.Windows.Forms.Label()
        Me.LabelCategory = New System.Windows.Forms.Label()
        Me.LabelCode = New System.Windows.Forms.Label()
        Me.TextCode = New System.Windows.Forms.TextBox()
        Me.LabelWebSite = New System.Windows.Forms.Label()
        Me.LabelDescription = New System.Windows.Forms.Label()
        Me.CheckReminder = New System.Windows.Forms.CheckBox()
        Me.TextDescription = New System.Windows.Forms.TextBox()
        Me.PanelNotes = New System.Windows.Forms.Panel()
        Me.ToolBarNotes = New System.Windows.Forms.ToolStrip()
        Me.ToolNotesLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolNotesDate = New System.Windows.Forms.ToolStripButton()
        Me.ToolNotesFile = New System.Windows.Forms.ToolStripButton()
        Me.TextNotes = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridCustom = New System.Windows.Forms.DataGridView()
        Me.ColCustomLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCustomInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolBarCustom = New System.Windows.Forms.ToolStrip()
        Me.ToolCustomLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ButtonCustomClear = New System.Windows.Forms.ToolStripButton()
        Me.ButtonCustomExport = New System.Windows.Forms.ToolStripButton()
        Me.ButtonCustomImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonCustomDefaultValue = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomDefaultLabel = New System.Windows.Forms.ToolStripButton()
        Me.TabHistory = New System.Windows.Forms.TabPage()
        Me.DataGridHistory = New System.Windows.Forms.DataGridView()
        Me.HistoryID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColActionDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColActionStatus = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColActionInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolAction = New System.Windows.Forms.ToolStrip()
        Me.ToolLabelAction = New System.Windows.Forms.ToolStripLabel()
        Me.ToolActionAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolActionChange = New System.Windows.Forms.ToolStripButton()
        Me.ToolActionDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorAction1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolActionClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolActionExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolActionImport = New System.Windows.Forms.ToolStripButton()
        Me.TabLink = New System.Windows.Forms.TabPage()
        Me.DataGridLink = New System.Windows.Forms.DataGridView()
        Me.LinkId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LinkDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LinkType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LinkCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Link = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.LinkParameters = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LinkNotes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolBarLink = New System.Windows.Forms.ToolStrip()
        Me.ToolLabelLink = New System.Windows.Forms.ToolStripLabel()
        Me.ToolLinkAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolLinkChange = New System.Windows.Forms.ToolStripButton()
        Me.ToolLinkDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarLinkSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolLinkClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolLinkExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolLinkImport = New System.Windows.Forms.ToolStripButton()
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        CType(Me.PicturePhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuImage.SuspendLayout()
        Me.ToolBarCommand.SuspendLayout()
        Me.ToolBarName.SuspendLayout()
        Me.TabProduct.SuspendLayout()
        Me.TabIdenty.SuspendLayout()
        CType(Me.IdentityContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IdentityContainer.Panel1.SuspendLayout()
        Me.IdentityContainer.Panel2.SuspendLayout()
        Me.IdentityContainer.SuspendLayout()
        Me.PanelNotes.SuspendLayout()
        Me.ToolBarNotes.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBarCustom.SuspendLayout()
        Me.TabHistory.SuspendLayout()
        CType(Me.DataGridHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolAction.SuspendLayout()
        Me.TabLink.SuspendLayout()
        CType(Me.DataGridLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBarLink.SuspendLayout()
        Me.StatusInfobar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonAddImage
        '
        Me.ButtonAddImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAddImage.BackColor = System.Drawing.Color.Transparent
        Me.ButtonAddImage.FlatAppearance.BorderSize = 0
        Me.ButtonAddImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAddImage.Image = My.Resources.Resources.Image
        Me.ButtonAddImage.Location = New System.Drawing.Point(284, 167)
        Me.ButtonAddImage.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonAddImage.Name = "ButtonAddImage"
        Me.ButtonAddImage.Size = New System.Drawing.Size(24, 24)
        Me.ButtonAddImage.TabIndex = 165
        Me.ToolTipLanguage.SetToolTip(Me.ButtonAddImage, "Charger l'Image via un fichier...")
        Me.ButtonAddImage.UseVisualStyleBackColor = False
        '
        'ButtonClearImage
        '
        Me.ButtonClearImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClearImage.BackColor = System.Drawing.Color.Transparent
        Me.ButtonClearImage.FlatAppearance.BorderSize = 0
        Me.ButtonClearImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonClearImage.Image = My.Resources.Resources.Trash
        Me.ButtonClearImage.Location = New System.Drawing.Point(313, 167)
        Me.ButtonClearImage.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonClearImage.Name = "ButtonClearImage"
        Me.ButtonClearImage.Size = New System.Drawing.Size(24, 24)
        Me.ButtonClearImage.TabIndex = 164
        Me.ToolTipLanguage.SetToolTip(Me.ButtonClearImage, "Effacer la vue de l'Image...")
        Me.ButtonClearImage.UseVisualStyleBackColor = False
        '
        'TextWebSite
        '
        Me.TextWebSite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextWebSite.AutoEllipsis = True
        Me.TextWebSite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextWebSite.Location = New System.Drawing.Point(8, 142)
        Me.TextWebSite.Name = "TextWebSite"
        Me.TextWebSite.Size = New System.Drawing.Size(273, 20)
        Me.TextWebSite.TabIndex = 154
        Me.TextWebSite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipLanguage.SetToolTip(Me.TextWebSite, "Cliquez pour ouvrir le lien dans un navigateur...")
        '
        'ButtonWebEditLink
        '
        Me.ButtonWebEditLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonWebEditLink.BackColor = System.Drawing.Color.Transparent
        Me.ButtonWebEditLink.FlatAppearance.BorderSize = 0
        Me.ButtonWebEditLink.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWebEditLink.Image = My.Resources.Resources.Modify
        Me.ButtonWebEditLink.Location = New System.Drawing.Point(284, 140)
        Me.ButtonWebEditLink.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonWebEditLink.Name = "ButtonWebEditLink"
        Me.ButtonWebEditLink.Size = New System.Drawing.Size(24, 24)
        Me.ButtonWebEditLink.TabIndex = 148
        Me.ToolTipLanguage.SetToolTip(Me.ButtonWebEditLink, "Editer le lien...")
        Me.ButtonWebEditLink.UseVisualStyleBackColor = False
        '
        'ButtonCategorySelect
        '
        Me.ButtonCategorySelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCategorySelect.BackColor = System.Drawing.Color.Transparent
        Me.ButtonCategorySelect.FlatAppearance.BorderSize = 0
        Me.ButtonCategorySelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCategorySelect.Image = My.Resources.Resources.Category
        Me.ButtonCategorySelect.Location = New System.Drawing.Point(313, 5)
        Me.ButtonCategorySelect.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCategorySelect.Name = "ButtonCategorySelect"
        Me.ButtonCategorySelect.Size = New System.Drawing.Size(24, 24)
        Me.ButtonCategorySelect.TabIndex = 143
        Me.ToolTipLanguage.SetToolTip(Me.ButtonCategorySelect, "Sélectionner les Catégories associées...")
        Me.ButtonCategorySelect.UseVisualStyleBackColor = False
        '
        'ButtonWebClearLink
        '
        Me.ButtonWebClearLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonWebClearLink.BackColor = System.Drawing.Color.Transparent
        Me.ButtonWebClearLink.Enabled = False
        Me.ButtonWebClearLink.FlatAppearance.BorderSize = 0
        Me.ButtonWebClearLink.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonWebClearLink.Image = My.Resources.Resources.Delete
        Me.ButtonWebClearLink.Location = New System.Drawing.Point(313, 140)
        Me.ButtonWebClearLink.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonWebClearLink.Name = "ButtonWebClearLink"
        Me.ButtonWebClearLink.Size = New System.Drawing.Size(24, 24)
        Me.ButtonWebClearLink.TabIndex = 159
        Me.ToolTipLanguage.SetToolTip(Me.ButtonWebClearLink, "Supprimer le lien...")
        Me.ButtonWebClearLink.UseVisualStyleBackColor = False
        '
        'ButtonStar4
        '
        Me.ButtonStar4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonStar4.AutoSize = True
        Me.ButtonStar4.BackColor = System.Drawing.Color.Transparent
        Me.ButtonStar4.FlatAppearance.BorderSize = 0
        Me.ButtonStar4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar4.ImageIndex = 0
        Me.ButtonStar4.ImageList = Me.ImageListStar
        Me.ButtonStar4.Location = New System.Drawing.Point(3, 322)
        Me.ButtonStar4.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar4.Name = "ButtonStar4"
        Me.ButtonStar4.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar4.TabIndex = 147
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar4, "Notation 4/4")
        Me.ButtonStar4.UseVisualStyleBackColor = False
        '
        'ImageListStar
        '
        Me.ImageListStar.ImageStream = CType(resources.GetObject("ImageListStar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListStar.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListStar.Images.SetKeyName(0, "starNo")
        Me.ImageListStar.Images.SetKeyName(1, "starYes")
        '
        'CheckPersonal
        '
        Me.CheckPersonal.Location = New System.Drawing.Point(120, 104)
        Me.CheckPersonal.Name = "CheckPersonal"
        Me.CheckPersonal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckPersonal.Size = New System.Drawing.Size(66, 17)
        Me.CheckPersonal.TabIndex = 147
        Me.CheckPersonal.Text = "Privé"
        Me.ToolTipLanguage.SetToolTip(Me.CheckPersonal, "Information non partagée")
        Me.CheckPersonal.UseVisualStyleBackColor = True
        '
        'ButtonStar3
        '
        Me.ButtonStar3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonStar3.AutoSize = True
        Me.ButtonStar3.BackColor = System.Drawing.Color.Transparent
        Me.ButtonStar3.FlatAppearance.BorderSize = 0
        Me.ButtonStar3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar3.ImageIndex = 0
        Me.ButtonStar3.ImageList = Me.ImageListStar
        Me.ButtonStar3.Location = New System.Drawing.Point(3, 346)
        Me.ButtonStar3.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar3.Name = "ButtonStar3"
        Me.ButtonStar3.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar3.TabIndex = 146
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar3, "Notation 3/4")
        Me.ButtonStar3.UseVisualStyleBackColor = False
        '
        'ButtonStar2
        '
        Me.ButtonStar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonStar2.AutoSize = True
        Me.ButtonStar2.BackColor = System.Drawing.Color.Transparent
        Me.ButtonStar2.FlatAppearance.BorderSize = 0
        Me.ButtonStar2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar2.ImageIndex = 0
        Me.ButtonStar2.ImageList = Me.ImageListStar
        Me.ButtonStar2.Location = New System.Drawing.Point(3, 370)
        Me.ButtonStar2.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar2.Name = "ButtonStar2"
        Me.ButtonStar2.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar2.TabIndex = 145
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar2, "Notation 2/4")
        Me.ButtonStar2.UseVisualStyleBackColor = False
        '
        'ButtonStar1
        '
        Me.ButtonStar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonStar1.AutoSize = True
        Me.ButtonStar1.BackColor = System.Drawing.Color.Transparent
        Me.ButtonStar1.FlatAppearance.BorderSize = 0
        Me.ButtonStar1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar1.ImageIndex = 0
        Me.ButtonStar1.ImageList = Me.ImageListStar
        Me.ButtonStar1.Location = New System.Drawing.Point(3, 394)
        Me.ButtonStar1.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar1.Name = "ButtonStar1"
        Me.ButtonStar1.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar1.TabIndex = 144
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar1, "Notation 1/4")
        Me.ButtonStar1.UseVisualStyleBackColor = False
        '
        'PicturePhoto
        '
        Me.PicturePhoto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicturePhoto.BackColor = System.Drawing.SystemColors.Window
        Me.PicturePhoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicturePhoto.ContextMenuStrip = Me.ContextMenuImage
        Me.PicturePhoto.Location = New System.Drawing.Point(30, 191)
        Me.PicturePhoto.Name = "PicturePhoto"
        Me.PicturePhoto.Size = New System.Drawing.Size(307, 227)
        Me.PicturePhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicturePhoto.TabIndex = 136
        Me.PicturePhoto.TabStop = False
        Me.ToolTipLanguage.SetToolTip(Me.PicturePhoto, "Illustration du Produit-Service : clic droit souris pour la modifier")
        '
        'ContextMenuImage
        '
        Me.ContextMenuImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuImageLoad, Me.MenuImageClear})
        Me.ContextMenuImage.Name = "ContextMenuLogo"
        Me.ContextMenuImage.Size = New System.Drawing.Size(239, 48)
        '
        'MenuImageLoad
        '
        Me.MenuImageLoad.Image = My.Resources.Resources.Image
        Me.MenuImageLoad.Name = "MenuImageLoad"
        Me.MenuImageLoad.Size = New System.Drawing.Size(238, 22)
        Me.MenuImageLoad.Text = "&Charger l'Image via un fichier..."
        '
        'MenuImageClear
        '
        Me.MenuImageClear.Image = CType(resources.GetObject("MenuImageClear.Image"), System.Drawing.Image)
        Me.MenuImageClear.Name = "MenuImageClear"
        Me.MenuImageClear.Size = New System.Drawing.Size(238, 22)
        Me.MenuImageClear.Text = "&Effacer la vue de l'Image..."
        '
        'TextTags
        '
        Me.TextTags.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextTags.Location = New System.Drawing.Point(120, 78)
        Me.TextTags.Name = "TextTags"
        Me.TextTags.Size = New System.Drawing.Size(218, 20)
        Me.TextTags.TabIndex = 146
        Me.ToolTipLanguage.SetToolTip(Me.TextTags, "Liste de termes séparés par le caractère ;")
        '
        'ToolBarCommand
        '
        Me.ToolBarCommand.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolBarCommand.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarCommand.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonIdentity, Me.ButtonHistory, Me.ButtonLink, Me.Cancel_Button, Me.OK_Button, Me.ToolBarCommandSeparator})
        Me.ToolBarCommand.Location = New System.Drawing.Point(0, 0)
        Me.ToolBarCommand.Name = "ToolBarCommand"
        Me.ToolBarCommand.Size = New System.Drawing.Size(54, 484)
        Me.ToolBarCommand.TabIndex = 143
        '
        'ButtonIdentity
        '
        Me.ButtonIdentity.Enabled = False
        Me.ButtonIdentity.Image = My.Resources.Resources.ServiceProduct
        Me.ButtonIdentity.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonIdentity.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonIdentity.Name = "ButtonIdentity"
        Me.ButtonIdentity.Size = New System.Drawing.Size(51, 67)
        Me.ButtonIdentity.Text = "Identité"
        Me.ButtonIdentity.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonIdentity.ToolTipText = "Affichage des informations principales"
        '
        'ButtonHistory
        '
        Me.ButtonHistory.Image = My.Resources.Resources.Instantx48
        Me.ButtonHistory.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonHistory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonHistory.Name = "ButtonHistory"
        Me.ButtonHistory.Size = New System.Drawing.Size(64, 67)
        Me.ButtonHistory.Text = "Historique"
        Me.ButtonHistory.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonHistory.ToolTipText = "Affichage de l'historique des actions"
        Me.ButtonHistory.Visible = False
        '
        'ButtonLink
        '
        Me.ButtonLink.Image = My.Resources.Resources.FileLinkx48
        Me.ButtonLink.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonLink.Name = "ButtonLink"
        Me.ButtonLink.Size = New System.Drawing.Size(51, 67)
        Me.ButtonLink.Text = "Liens"
        Me.ButtonLink.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonLink.ToolTipText = "Liens externes associés au contact"
        Me.ButtonLink.Visible = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Cancel_Button.AutoToolTip = False
        Me.Cancel_Button.Image = My.Resources.Resources.Cancelx32
        Me.Cancel_Button.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Cancel_Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(51, 51)
        Me.Cancel_Button.Text = "Annuler"
        Me.Cancel_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Cancel_Button.ToolTipText = "Ferme la fenêtre sans validation"
        '
        'OK_Button
        '
        Me.OK_Button.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.OK_Button.AutoToolTip = False
        Me.OK_Button.Enabled = False
        Me.OK_Button.Image = My.Resources.Resources.Yesx32
        Me.OK_Button.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OK_Button.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(51, 51)
        Me.OK_Button.Text = "Valider"
        Me.OK_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OK_Button.ToolTipText = "Valide les saisies et ferme la fenêtre"
        '
        'ToolBarCommandSeparator
        '
        Me.ToolBarCommandSeparator.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolBarCommandSeparator.Name = "ToolBarCommandSeparator"
        Me.ToolBarCommandSeparator.Size = New System.Drawing.Size(51, 6)
        '
        'ToolBarName
        '
        Me.ToolBarName.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarName.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelProduct, Me.TextProduct, Me.LabelReference, Me.TextReference, Me.ToolBarNameSeparator1, Me.LabelPrice, Me.TextPrice, Me.ToolBarNameSeparator2, Me.LabelTax, Me.TextTax, Me.LabelPercentTax, Me.LabelDateChange, Me.ToolBarNameSeparator3, Me.LabelDateCreate})
        Me.ToolBarName.Location = New System.Drawing.Point(54, 0)
        Me.ToolBarName.Name = "ToolBarName"
        Me.ToolBarName.Size = New System.Drawing.Size(820, 25)
        Me.ToolBarName.TabIndex = 144
        Me.ToolBarName.TabStop = True
        '
        'LabelProduct
        '
        Me.LabelProduct.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelProduct.Name = "LabelProduct"
        Me.LabelProduct.Size = New System.Drawing.Size(73, 22)
        Me.LabelProduct.Text = "Désignation"
        Me.LabelProduct.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextProduct
        '
        Me.TextProduct.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TextProduct.Name = "TextProduct"
        Me.TextProduct.Size = New System.Drawing.Size(120, 25)
        Me.TextProduct.TextBox.MinimumSize = New System.Drawing.Size(120, 0)
        Me.TextProduct.ToolTipText = "Obligatoire : label court de nommage"
        '
        'LabelReference
        '
        Me.LabelReference.Name = "LabelReference"
        Me.LabelReference.Size = New System.Drawing.Size(59, 22)
        Me.LabelReference.Text = "Référence"
        '
        'TextReference
        '
        Me.TextReference.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TextReference.Name = "TextReference"
        Me.TextReference.Size = New System.Drawing.Size(90, 25)
        Me.TextReference.TextBox.MinimumSize = New System.Drawing.Size(90, 0)
        Me.TextReference.ToolTipText = "Référence sur le Produit ou Service"
        '
        'ToolBarNameSeparator1
        '
        Me.ToolBarNameSeparator1.Name = "ToolBarNameSeparator1"
        Me.ToolBarNameSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'LabelPrice
        '
        Me.LabelPrice.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPrice.Name = "LabelPrice"
        Me.LabelPrice.Size = New System.Drawing.Size(29, 22)
        Me.LabelPrice.Text = "Prix"
        '
        'TextPrice
        '
        Me.TextPrice.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TextPrice.Name = "TextPrice"
        Me.TextPrice.Size = New System.Drawing.Size(60, 25)
        Me.TextPrice.Text = "0,0"
        Me.TextPrice.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextPrice.ToolTipText = "Obligatoire : tarif par défaut"
        '
        'ToolBarNameSeparator2
        '
        Me.ToolBarNameSeparator2.Name = "ToolBarNameSeparator2"
        Me.ToolBarNameSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'LabelTax
        '
        Me.LabelTax.Name = "LabelTax"
        Me.LabelTax.Size = New System.Drawing.Size(30, 22)
        Me.LabelTax.Text = "Taxe"
        '
        'TextTax
        '
        Me.TextTax.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.TextTax.Name = "TextTax"
        Me.TextTax.Size = New System.Drawing.Size(40, 25)
        Me.TextTax.Text = "0,00"
        Me.TextTax.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextTax.ToolTipText = "Taxe appliquée par défaut"
        '
        'LabelPercentTax
        '
        Me.LabelPercentTax.Name = "LabelPercentTax"
        Me.LabelPercentTax.Size = New System.Drawing.Size(17, 22)
        Me.LabelPercentTax.Text = "%"
        '
        'LabelDateChange
        '
        Me.LabelDateChange.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LabelDateChange.BackColor = System.Drawing.Color.Transparent
        Me.LabelDateChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LabelDateChange.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelDateChange.Name = "LabelDateChange"
        Me.LabelDateChange.Size = New System.Drawing.Size(65, 25)
        Me.LabelDateChange.Text = "01/01/2012"
        Me.LabelDateChange.ToolTipText = "Date de Modification"
        '
        'ToolBarNameSeparator3
        '
        Me.ToolBarNameSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolBarNameSeparator3.Name = "ToolBarNameSeparator3"
        Me.ToolBarNameSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'LabelDateCreate
        '
        Me.LabelDateCreate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LabelDateCreate.BackColor = System.Drawing.Color.Transparent
        Me.LabelDateCreate.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelDateCreate.Name = "LabelDateCreate"
        Me.LabelDateCreate.Size = New System.Drawing.Size(65, 25)
        Me.LabelDateCreate.Text = "01/01/2012"
        Me.LabelDateCreate.ToolTipText = "Date de Création"
        '
        'TabProduct
        '
        Me.TabProduct.Controls.Add(Me.TabIdenty)
        Me.TabProduct.Controls.Add(Me.TabHistory)
        Me.TabProduct.Controls.Add(Me.TabLink)
        Me.TabProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabProduct.Location = New System.Drawing.Point(54, 25)
        Me.TabProduct.Name = "TabProduct"
        Me.TabProduct.SelectedIndex = 0
        Me.TabProduct.Size = New System.Drawing.Size(820, 459)
        Me.TabProduct.TabIndex = 145
        '
        'TabIdenty
        '
        Me.TabIdenty.BackColor = System.Drawing.Color.Transparent
        Me.TabIdenty.Controls.Add(Me.IdentityContainer)
        Me.TabIdenty.Location = New System.Drawing.Point(4, 22)
        Me.TabIdenty.Name = "TabIdenty"
        Me.TabIdenty.Padding = New System.Windows.Forms.Padding(3)
        Me.TabIdenty.Size = New System.Drawing.Size(812, 433)
        Me.TabIdenty.TabIndex = 0
        Me.TabIdenty.Text = "Principal"
        '
        'IdentityContainer
        '
        Me.IdentityContainer.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.IdentityContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IdentityContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IdentityContainer.Location = New System.Drawing.Point(3, 3)
        Me.IdentityContainer.Name = "IdentityContainer"
        '
        'IdentityContainer.Panel1
        '
        Me.IdentityContainer.Panel1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.IdentityContainer.Panel1.Controls.Add(Me.LabelTags)
        Me.IdentityContainer.Panel1.Controls.Add(Me.TextTags)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ButtonAddImage)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ButtonClearImage)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ComboCategory)
        Me.IdentityContainer.Panel1.Controls.Add(Me.LabelPhoto)
        Me.IdentityContainer.Panel1.Controls.Add(Me.LabelCategory)
        Me.IdentityContainer.Panel1.Controls.Add(Me.TextWebSite)
        Me.IdentityContainer.Panel1.Controls.Add(Me.LabelCode)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ButtonWebEditLink)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ButtonCategorySelect)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ButtonWebClearLink)
        Me.IdentityContainer.Panel1.Controls.Add(Me.TextCode)
        Me.IdentityContainer.Panel1.Controls.Add(Me.LabelWebSite)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ButtonStar4)
        Me.IdentityContainer.Panel1.Controls.Add(Me.CheckPersonal)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ButtonStar3)
        Me.IdentityContainer.Panel1.Controls.Add(Me.LabelDescription)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ButtonStar2)
        Me.IdentityContainer.Panel1.Controls.Add(Me.CheckReminder)
        Me.IdentityContainer.Panel1.Controls.Add(Me.ButtonStar1)
        Me.IdentityContainer.Panel1.Controls.Add(Me.TextDescription)
        Me.IdentityContainer.Panel1.Controls.Add(Me.PicturePhoto)
        Me.IdentityContainer.Panel1MinSize = 300
        '
        'IdentityContainer.Panel2
        '
        Me.IdentityContainer.Panel2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.IdentityContainer.Panel2.Controls.Add(Me.PanelNotes)
        Me.IdentityContainer.Panel2.Controls.Add(Me.Panel1)
        Me.IdentityContainer.Panel2MinSize = 300
        Me.IdentityContainer.Size = New System.Drawing.Size(806, 427)
        Me.IdentityContainer.SplitterDistance = 348
        Me.IdentityContainer.SplitterWidth = 9
        Me.IdentityContainer.TabIndex = 164
        Me.IdentityContainer.TabStop = False
        '
        'LabelTags
        '
        Me.LabelTags.AccessibleName = ""
        Me.LabelTags.AutoEllipsis = True
        Me.LabelTags.Location = New System.Drawing.Point(8, 79)
        Me.LabelTags.Name = "LabelTags"
        Me.LabelTags.Size = New System.Drawing.Size(110, 19)
        Me.LabelTags.TabIndex = 166
        Me.LabelTags.Text = "Tags/Mots clés"
        Me.LabelTags.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboCategory
        '
        Me.ComboCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCategory.Location = New System.Drawing.Point(120, 7)
        Me.ComboCategory.Name = "ComboCategory"
        Me.ComboCategory.Size = New System.Drawing.Size(189, 21)
        Me.ComboCategory.TabIndex = 142
        '
        'LabelPhoto
        '
        Me.LabelPhoto.AccessibleName = ""
        Me.LabelPhoto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelPhoto.AutoEllipsis = True
        Me.LabelPhoto.Location = New System.Drawing.Point(30, 171)
        Me.LabelPhoto.Name = "LabelPhoto"
        Me.LabelPhoto.Size = New System.Drawing.Size(250, 17)
        Me.LabelPhoto.TabIndex = 163
        Me.LabelPhoto.Text = "Photo"
        Me.LabelPhoto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelPhoto.UseCompatibleTextRendering = True
        '
        'LabelCategory
        '
        Me.LabelCategory.AccessibleName = ""
        Me.LabelCategory.AutoEllipsis = True
        Me.LabelCategory.Location = New System.Drawing.Point(8, 8)
        Me.LabelCategory.Name = "LabelCategory"
        Me.LabelCategory.Size = New System.Drawing.Size(110, 19)
        Me.LabelCategory.TabIndex = 141
        Me.LabelCategory.Text = "Catégorie principale"
        Me.LabelCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCode
        '
        Me.LabelCode.AccessibleName = ""
        Me.LabelCode.AutoEllipsis = True
        Me.LabelCode.Location = New System.Drawing.Point(8, 32)
        Me.LabelCode.Name = "LabelCode"
        Me.LabelCode.Size = New System.Drawing.Size(110, 19)
        Me.LabelCode.TabIndex = 162
        Me.LabelCode.Text = "Code"
        Me.LabelCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextCode
        '
        Me.TextCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextCode.Location = New System.Drawing.Point(120, 31)
        Me.TextCode.Name = "TextCode"
        Me.TextCode.Size = New System.Drawing.Size(218, 20)
        Me.TextCode.TabIndex = 144
        '
        'LabelWebSite
        '
        Me.LabelWebSite.AccessibleName = ""
        Me.LabelWebSite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelWebSite.AutoEllipsis = True
        Me.LabelWebSite.Location = New System.Drawing.Point(8, 123)
        Me.LabelWebSite.Name = "LabelWebSite"
        Me.LabelWebSite.Size = New System.Drawing.Size(329, 17)
        Me.LabelWebSite.TabIndex = 151
        Me.LabelWebSite.Text = "Site Web d'information"
        Me.LabelWebSite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDescription
        '
        Me.LabelDescription.AccessibleName = ""
        Me.LabelDescription.AutoEllipsis = True
        Me.LabelDescription.Location = New System.Drawing.Point(8, 55)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(110, 19)
        Me.LabelDescription.TabIndex = 160
        Me.LabelDescription.Text = "Courte description"
        Me.LabelDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckReminder
        '
        Me.CheckReminder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckReminder.AutoEllipsis = True
        Me.CheckReminder.Location = New System.Drawing.Point(192, 104)
        Me.CheckReminder.Name = "CheckReminder"
        Me.CheckReminder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckReminder.Size = New System.Drawing.Size(146, 17)
        Me.CheckReminder.TabIndex = 148
        Me.CheckReminder.Text = "Marque de rappel"
        Me.CheckReminder.UseVisualStyleBackColor = True
        '
        'TextDescription
        '
        Me.TextDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDescription.Location = New System.Drawing.Point(120, 54)
        Me.TextDescription.Name = "TextDescription"
        Me.TextDescription.Size = New System.Drawing.Size(218, 20)
        Me.TextDescription.TabIndex = 145
        '
        'PanelNotes
        '
        Me.PanelNotes.Controls.Add(Me.ToolBarNotes)
        Me.PanelNotes.Controls.Add(Me.TextNotes)
        Me.PanelNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNotes.Location = New System.Drawing.Point(0, 167)
        Me.PanelNotes.Name = "PanelNotes"
        Me.PanelNotes.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelNotes.Size = New System.Drawing.Size(445, 256)
        Me.PanelNotes.TabIndex = 108
        '
        'ToolBarNotes
        '
        Me.ToolBarNotes.BackColor = System.Drawing.Color.Transparent
        Me.ToolBarNotes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolNotesLabel, Me.ToolNotesDate, Me.ToolNotesFile})
        Me.ToolBarNotes.Location = New System.Drawing.Point(3, 3)
        Me.ToolBarNotes.Name = "ToolBarNotes"
        Me.ToolBarNotes.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolBarNotes.Size = New System.Drawing.Size(439, 25)
        Me.ToolBarNotes.TabIndex = 83
        '
        'ToolNotesLabel
        '
        Me.ToolNotesLabel.Name = "ToolNotesLabel"
        Me.ToolNotesLabel.Size = New System.Drawing.Size(38, 22)
        Me.ToolNotesLabel.Text = "Notes"
        '
        'ToolNotesDate
        '
        Me.ToolNotesDate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolNotesDate.Image = My.Resources.Resources.dateInsert
        Me.ToolNotesDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolNotesDate.Name = "ToolNotesDate"
        Me.ToolNotesDate.Size = New System.Drawing.Size(23, 22)
        Me.ToolNotesDate.Text = "Date"
        Me.ToolNotesDate.ToolTipText = "Insérer la date et l'heure"
        '
        'ToolNotesFile
        '
        Me.ToolNotesFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolNotesFile.Image = My.Resources.Resources.DataNew
        Me.ToolNotesFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolNotesFile.Name = "ToolNotesFile"
        Me.ToolNotesFile.Size = New System.Drawing.Size(23, 22)
        Me.ToolNotesFile.Text = "Fichier"
        Me.ToolNotesFile.ToolTipText = "Insérer le contenu d'un fichier texte..."
        '
        'TextNotes
        '
        Me.TextNotes.AcceptsReturn = True
        Me.TextNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextNotes.Location = New System.Drawing.Point(6, 30)
        Me.TextNotes.Multiline = True
        Me.TextNotes.Name = "TextNotes"
        Me.TextNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextNotes.Size = New System.Drawing.Size(433, 220)
        Me.TextNotes.TabIndex = 89
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DataGridCustom)
        Me.Panel1.Controls.Add(Me.ToolBarCustom)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(445, 167)
        Me.Panel1.TabIndex = 150
        '
        'DataGridCustom
        '
        Me.DataGridCustom.AllowUserToOrderColumns = True
        Me.DataGridCustom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridCustom.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColCustomLabel, Me.ColCustomInfo})
        ' Set after the columns: Mono sizes the new row's cells while a column is being added.
        Me.DataGridCustom.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridCustom.Location = New System.Drawing.Point(3, 28)
        Me.DataGridCustom.Name = "DataGridCustom"
        Me.DataGridCustom.RowTemplate.Height = 24
        Me.DataGridCustom.Size = New System.Drawing.Size(439, 136)
        Me.DataGridCustom.TabIndex = 148
        '
        'ColCustomLabel
        '
        Me.ColCustomLabel.Frozen = True
        Me.ColCustomLabel.HeaderText = "Label personnalisé"
        Me.ColCustomLabel.Name = "ColCustomLabel"
        Me.ColCustomLabel.Width = 120
        '
        'ColCustomInfo
        '
        Me.ColCustomInfo.HeaderText = "Information"
        Me.ColCustomInfo.Name = "ColCustomInfo"
        Me.ColCustomInfo.Width = 84
        '
        'ToolBarCustom
        '
        Me.ToolBarCustom.BackColor = System.Drawing.Color.Transparent
        Me.ToolBarCustom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCustomLabel, Me.ButtonCustomClear, Me.ButtonCustomExport, Me.ButtonCustomImport, Me.ToolCustomSeparator1, Me.ButtonCustomDefaultValue, Me.ToolCustomDefaultLabel})
        Me.ToolBarCustom.Location = New System.Drawing.Point(3, 3)
        Me.ToolBarCustom.Name = "ToolBarCustom"
        Me.ToolBarCustom.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolBarCustom.Size = New System.Drawing.Size(439, 25)
        Me.ToolBarCustom.TabIndex = 149
        '
        'ToolCustomLabel
        '
        Me.ToolCustomLabel.Name = "ToolCustomLabel"
        Me.ToolCustomLabel.Size = New System.Drawing.Size(145, 22)
        Me.ToolCustomLabel.Text = "Information personnalisée"
        '
        'ButtonCustomClear
        '
        Me.ButtonCustomClear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonCustomClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonCustomClear.Enabled = False
        Me.ButtonCustomClear.Image = My.Resources.Resources.Trash
        Me.ButtonCustomClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonCustomClear.Name = "ButtonCustomClear"
        Me.ButtonCustomClear.Size = New System.Drawing.Size(23, 22)
        Me.ButtonCustomClear.ToolTipText = "Suppression de toutes les Informations personnalisées..."
        '
        'ButtonCustomExport
        '
        Me.ButtonCustomExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonCustomExport.Enabled = False
        Me.ButtonCustomExport.Image = My.Resources.Resources.dataExport
        Me.ButtonCustomExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonCustomExport.Name = "ButtonCustomExport"
        Me.ButtonCustomExport.Size = New System.Drawing.Size(23, 22)
        Me.ButtonCustomExport.ToolTipText = "Export to CSV file..."
        '
        'ButtonCustomImport
        '
        Me.ButtonCustomImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonCustomImport.Image = My.Resources.Resources.dataImport
        Me.ButtonCustomImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonCustomImport.Name = "ButtonCustomImport"
        Me.ButtonCustomImport.Size = New System.Drawing.Size(23, 22)
        Me.ButtonCustomImport.ToolTipText = "Import from CSV file..."
        '
        'ToolCustomSeparator1
        '
        Me.ToolCustomSeparator1.Name = "ToolCustomSeparator1"
        Me.ToolCustomSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonCustomDefaultValue
        '
        Me.ButtonCustomDefaultValue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonCustomDefaultValue.Image = My.Resources.Resources.dataSelect
        Me.ButtonCustomDefaultValue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonCustomDefaultValue.Name = "ButtonCustomDefaultValue"
        Me.ButtonCustomDefaultValue.Size = New System.Drawing.Size(23, 22)
        Me.ButtonCustomDefaultValue.ToolTipText = "Enregistrement des Champs personnalisés par défaut...."
        Me.ButtonCustomDefaultValue.Visible = False
        '
        'ToolCustomDefaultLabel
        '
        Me.ToolCustomDefaultLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomDefaultLabel.Image = My.Resources.Resources.RedPin
        Me.ToolCustomDefaultLabel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomDefaultLabel.Name = "ToolCustomDefaultLabel"
        Me.ToolCustomDefaultLabel.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomDefaultLabel.ToolTipText = "Les Champs Personnalisés seront ceux par défaut"
        '
        'TabHistory
        '
        Me.TabHistory.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabHistory.Controls.Add(Me.DataGridHistory)
        Me.TabHistory.Controls.Add(Me.ToolAction)
        Me.TabHistory.Location = New System.Drawing.Point(4, 22)
        Me.TabHistory.Name = "TabHistory"
        Me.TabHistory.Padding = New System.Windows.Forms.Padding(3)
        Me.TabHistory.Size = New System.Drawing.Size(812, 433)
        Me.TabHistory.TabIndex = 1
        Me.TabHistory.Text = "Historique"
        '
        'DataGridHistory
        '
        Me.DataGridHistory.AllowUserToAddRows = False
        Me.DataGridHistory.AllowUserToDeleteRows = False
        Me.DataGridHistory.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridHistory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.HistoryID, Me.ColActionDate, Me.ColActionStatus, Me.ColActionInfo})
        Me.DataGridHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridHistory.Location = New System.Drawing.Point(3, 28)
        Me.DataGridHistory.Name = "DataGridHistory"
        Me.DataGridHistory.RowTemplate.Height = 24
        Me.DataGridHistory.Size = New System.Drawing.Size(806, 402)
        Me.DataGridHistory.TabIndex = 4
        '
        'HistoryID
        '
        Me.HistoryID.Frozen = True
        Me.HistoryID.HeaderText = "ID"
        Me.HistoryID.Name = "HistoryID"
        Me.HistoryID.ReadOnly = True
        Me.HistoryID.Visible = False
        Me.HistoryID.Width = 43
        '
        'ColActionDate
        '
        Me.ColActionDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ColActionDate.Frozen = True
        Me.ColActionDate.HeaderText = "Date"
        Me.ColActionDate.Name = "ColActionDate"
        Me.ColActionDate.ReadOnly = True
        Me.ColActionDate.Width = 55
        '
        'ColActionStatus
        '
        Me.ColActionStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ColActionStatus.Frozen = True
        Me.ColActionStatus.HeaderText = "Statut"
        Me.ColActionStatus.MinimumWidth = 70
        Me.ColActionStatus.Name = "ColActionStatus"
        Me.ColActionStatus.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColActionStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColActionStatus.Width = 70
        '
        'ColActionInfo
        '
        Me.ColActionInfo.HeaderText = "Information"
        Me.ColActionInfo.Name = "ColActionInfo"
        Me.ColActionInfo.Width = 84
        '
        'ToolAction
        '
        Me.ToolAction.BackColor = System.Drawing.Color.Transparent
        Me.ToolAction.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolLabelAction, Me.ToolActionAdd, Me.ToolActionChange, Me.ToolActionDelete, Me.ToolSeparatorAction1, Me.ToolActionClear, Me.ToolActionExport, Me.ToolActionImport})
        Me.ToolAction.Location = New System.Drawing.Point(3, 3)
        Me.ToolAction.Name = "ToolAction"
        Me.ToolAction.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolAction.Size = New System.Drawing.Size(806, 25)
        Me.ToolAction.TabIndex = 5
        '
        'ToolLabelAction
        '
        Me.ToolLabelAction.Name = "ToolLabelAction"
        Me.ToolLabelAction.Size = New System.Drawing.Size(97, 22)
        Me.ToolLabelAction.Text = "Dernières actions"
        '
        'ToolActionAdd
        '
        Me.ToolActionAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionAdd.Image = My.Resources.Resources.HistoricAdd
        Me.ToolActionAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolActionAdd.Name = "ToolActionAdd"
        Me.ToolActionAdd.Size = New System.Drawing.Size(23, 22)
        Me.ToolActionAdd.ToolTipText = "Ajouter une nouvelle Action..."
        '
        'ToolActionChange
        '
        Me.ToolActionChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionChange.Enabled = False
        Me.ToolActionChange.Image = My.Resources.Resources.HistoricEdit
        Me.ToolActionChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolActionChange.Name = "ToolActionChange"
        Me.ToolActionChange.Size = New System.Drawing.Size(23, 22)
        Me.ToolActionChange.ToolTipText = "Modifier le contenu de la sélection..."
        '
        'ToolActionDelete
        '
        Me.ToolActionDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionDelete.Enabled = False
        Me.ToolActionDelete.Image = My.Resources.Resources.HistoricDelete
        Me.ToolActionDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolActionDelete.Name = "ToolActionDelete"
        Me.ToolActionDelete.Size = New System.Drawing.Size(23, 22)
        Me.ToolActionDelete.ToolTipText = "Supprimer les sélections..."
        '
        'ToolSeparatorAction1
        '
        Me.ToolSeparatorAction1.Name = "ToolSeparatorAction1"
        Me.ToolSeparatorAction1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolActionClear
        '
        Me.ToolActionClear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolActionClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionClear.Enabled = False
        Me.ToolActionClear.Image = My.Resources.Resources.Trash
        Me.ToolActionClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolActionClear.Name = "ToolActionClear"
        Me.ToolActionClear.Size = New System.Drawing.Size(23, 22)
        Me.ToolActionClear.ToolTipText = "Suppression de toutes les informations du tableau..."
        '
        'ToolActionExport
        '
        Me.ToolActionExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionExport.Enabled = False
        Me.ToolActionExport.Image = My.Resources.Resources.dataExport
        Me.ToolActionExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolActionExport.Name = "ToolActionExport"
        Me.ToolActionExport.Size = New System.Drawing.Size(23, 22)
        Me.ToolActionExport.Text = "Export"
        Me.ToolActionExport.ToolTipText = "Exporter dans un fichier CSV..."
        '
        'ToolActionImport
        '
        Me.ToolActionImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionImport.Image = My.Resources.Resources.dataImport
        Me.ToolActionImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolActionImport.Name = "ToolActionImport"
        Me.ToolActionImport.Size = New System.Drawing.Size(23, 22)
        Me.ToolActionImport.Text = "Import"
        Me.ToolActionImport.ToolTipText = "Importer depuis un fichier CSV..."
        '
        'TabLink
        '
        Me.TabLink.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabLink.Controls.Add(Me.DataGridLink)
        Me.TabLink.Controls.Add(Me.ToolBarLink)
        Me.TabLink.Location = New System.Drawing.Point(4, 22)
        Me.TabLink.Name = "TabLink"
        Me.TabLink.Padding = New System.Windows.Forms.Padding(3)
        Me.TabLink.Size = New System.Drawing.Size(812, 433)
        Me.TabLink.TabIndex = 2
        Me.TabLink.Text = "Liens Externes"
        '
        'DataGridLink
        '
        Me.DataGridLink.AllowUserToAddRows = False
        Me.DataGridLink.AllowUserToDeleteRows = False
        Me.DataGridLink.AllowUserToOrderColumns = True
        Me.DataGridLink.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridLink.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridLink.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LinkId, Me.LinkDate, Me.LinkType, Me.LinkCategory, Me.Link, Me.LinkParameters, Me.LinkNotes})
        Me.DataGridLink.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridLink.Location = New System.Drawing.Point(3, 28)
        Me.DataGridLink.Name = "DataGridLink"
        Me.DataGridLink.RowTemplate.Height = 24
        Me.DataGridLink.Size = New System.Drawing.Size(806, 402)
        Me.DataGridLink.TabIndex = 5
        '
        'LinkId
        '
        Me.LinkId.Frozen = True
        Me.LinkId.HeaderText = "Id"
        Me.LinkId.Name = "LinkId"
        Me.LinkId.Visible = False
        Me.LinkId.Width = 41
        '
        'LinkDate
        '
        Me.LinkDate.Frozen = True
        Me.LinkDate.HeaderText = "Date"
        Me.LinkDate.Name = "LinkDate"
        Me.LinkDate.ReadOnly = True
        Me.LinkDate.Width = 55
        '
        'LinkType
        '
        Me.LinkType.Frozen = True
        Me.LinkType.HeaderText = "Type"
        Me.LinkType.Name = "LinkType"
        Me.LinkType.ReadOnly = True
        Me.LinkType.Width = 56
        '
        'LinkCategory
        '
        Me.LinkCategory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.LinkCategory.Frozen = True
        Me.LinkCategory.HeaderText = "Catégorie"
        Me.LinkCategory.Name = "LinkCategory"
        Me.LinkCategory.Width = 77
        '
        'Link
        '
        Me.Link.HeaderText = "Lien"
        Me.Link.Name = "Link"
        Me.Link.Width = 33
        '
        'LinkParameters
        '
        Me.LinkParameters.HeaderText = "Paramètres"
        Me.LinkParameters.Name = "LinkParameters"
        Me.LinkParameters.Width = 85
        '
        'LinkNotes
        '
        Me.LinkNotes.HeaderText = "Notes"
        Me.LinkNotes.Name = "LinkNotes"
        Me.LinkNotes.Width = 60
        '
        'ToolBarLink
        '
        Me.ToolBarLink.BackColor = System.Drawing.Color.Transparent
        Me.ToolBarLink.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolLabelLink, Me.ToolLinkAdd, Me.ToolLinkChange, Me.ToolLinkDelete, Me.ToolBarLinkSeparator1, Me.ToolLinkClear, Me.ToolLinkExport, Me.ToolLinkImport})
        Me.ToolBarLink.Location = New System.Drawing.Point(3, 3)
        Me.ToolBarLink.Name = "ToolBarLink"
        Me.ToolBarLink.Size = New System.Drawing.Size(806, 25)
        Me.ToolBarLink.TabIndex = 4
        '
        'ToolLabelLink
        '
        Me.ToolLabelLink.Name = "ToolLabelLink"
        Me.ToolLabelLink.Size = New System.Drawing.Size(34, 22)
        Me.ToolLabelLink.Text = "Liens"
        '
        'ToolLinkAdd
        '
        Me.ToolLinkAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkAdd.Image = My.Resources.Resources.LinkAdd
        Me.ToolLinkAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolLinkAdd.Name = "ToolLinkAdd"
        Me.ToolLinkAdd.Size = New System.Drawing.Size(23, 22)
        Me.ToolLinkAdd.ToolTipText = "Add link"
        '
        'ToolLinkChange
        '
        Me.ToolLinkChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkChange.Enabled = False
        Me.ToolLinkChange.Image = My.Resources.Resources.LinkEdit
        Me.ToolLinkChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolLinkChange.Name = "ToolLinkChange"
        Me.ToolLinkChange.Size = New System.Drawing.Size(23, 22)
        Me.ToolLinkChange.ToolTipText = "Change selected link"
        '
        'ToolLinkDelete
        '
        Me.ToolLinkDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkDelete.Enabled = False
        Me.ToolLinkDelete.Image = My.Resources.Resources.LinkDelete
        Me.ToolLinkDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolLinkDelete.Name = "ToolLinkDelete"
        Me.ToolLinkDelete.Size = New System.Drawing.Size(23, 22)
        Me.ToolLinkDelete.ToolTipText = "Delete selected links..."
        '
        'ToolBarLinkSeparator1
        '
        Me.ToolBarLinkSeparator1.Name = "ToolBarLinkSeparator1"
        Me.ToolBarLinkSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolLinkClear
        '
        Me.ToolLinkClear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolLinkClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkClear.Enabled = False
        Me.ToolLinkClear.Image = My.Resources.Resources.Trash
        Me.ToolLinkClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolLinkClear.Name = "ToolLinkClear"
        Me.ToolLinkClear.Size = New System.Drawing.Size(23, 22)
        Me.ToolLinkClear.ToolTipText = "Suppression de tous les liens du tableau..."
        '
        'ToolLinkExport
        '
        Me.ToolLinkExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkExport.Enabled = False
        Me.ToolLinkExport.Image = My.Resources.Resources.dataExport
        Me.ToolLinkExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolLinkExport.Name = "ToolLinkExport"
        Me.ToolLinkExport.Size = New System.Drawing.Size(23, 22)
        Me.ToolLinkExport.ToolTipText = "Export to CSV file..."
        '
        'ToolLinkImport
        '
        Me.ToolLinkImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkImport.Image = My.Resources.Resources.dataImport
        Me.ToolLinkImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolLinkImport.Name = "ToolLinkImport"
        Me.ToolLinkImport.Size = New System.Drawing.Size(23, 22)
        Me.ToolLinkImport.ToolTipText = "Import from CSV file..."
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Location = New System.Drawing.Point(0, 484)
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(874, 22)
        Me.StatusInfobar.TabIndex = 146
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
        'ProductDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(874, 506)
        Me.Controls.Add(Me.TabProduct)
        Me.Controls.Add(Me.ToolBarName)
        Me.Controls.Add(Me.ToolBarCommand)
        Me.Controls.Add(Me.StatusInfobar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(700, 370)
        Me.Name = "ProductDialog"
        Me.Text = "Fiche Produit et Service"
        CType(Me.PicturePhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuImage.ResumeLayout(False)
        Me.ToolBarCommand.ResumeLayout(False)
        Me.ToolBarCommand.PerformLayout()
        Me.ToolBarName.ResumeLayout(False)
        Me.ToolBarName.PerformLayout()
        Me.TabProduct.ResumeLayout(False)
        Me.TabIdenty.ResumeLayout(False)
        Me.IdentityContainer.Panel1.ResumeLayout(False)
        Me.IdentityContainer.Panel1.PerformLayout()
        Me.IdentityContainer.Panel2.ResumeLayout(False)
        CType(Me.IdentityContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IdentityContainer.ResumeLayout(False)
        Me.PanelNotes.ResumeLayout(False)
        Me.PanelNotes.PerformLayout()
        Me.ToolBarNotes.ResumeLayout(False)
        Me.ToolBarNotes.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBarCustom.ResumeLayout(False)
        Me.ToolBarCustom.PerformLayout()
        Me.TabHistory.ResumeLayout(False)
        Me.TabHistory.PerformLayout()
        CType(Me.DataGridHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolAction.ResumeLayout(False)
        Me.ToolAction.PerformLayout()
        Me.TabLink.ResumeLayout(False)
        Me.TabLink.PerformLayout()
        CType(Me.DataGridLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBarLink.ResumeLayout(False)
        Me.ToolBarLink.PerformLayout()
        Me.StatusInfobar.ResumeLayout(False)
        Me.StatusInfobar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
