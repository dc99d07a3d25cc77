Partial Class AddressBookProperties
    Inherits System.Windows.Forms.Form


    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddressBookProperties))
        Me.PanelInformation = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelEdition = New System.Windows.Forms.Label()
        Me.PropertyPasswordValue = New System.Windows.Forms.TextBox()
        Me.PropertyNotes = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.PropertyTitle = New System.Windows.Forms.TextBox()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.PropertyPasswordOn = New System.Windows.Forms.CheckBox()
        Me.DateCreateLabel = New System.Windows.Forms.Label()
        Me.LabelDateCreate = New System.Windows.Forms.Label()
        Me.LabelDateChange = New System.Windows.Forms.Label()
        Me.DateChangeLabel = New System.Windows.Forms.Label()
        Me.LabelDateAccess = New System.Windows.Forms.Label()
        Me.DateAccessLabel = New System.Windows.Forms.Label()
        Me.PropertyBackupOn = New System.Windows.Forms.CheckBox()
        Me.ToolBarBackup = New System.Windows.Forms.ToolStrip()
        Me.BackupFolderText = New System.Windows.Forms.ToolStripTextBox()
        Me.ButtonBackupFolder = New System.Windows.Forms.ToolStripButton()
        Me.PropertyPasswordValueVerif = New System.Windows.Forms.TextBox()
        Me.TabProperty = New System.Windows.Forms.TabControl()
        Me.TabPageInformation = New System.Windows.Forms.TabPage()
        Me.TabPageDatabase = New System.Windows.Forms.TabPage()
        Me.LabelShareware = New System.Windows.Forms.LinkLabel()
        Me.LabelDirectoryData = New System.Windows.Forms.TextBox()
        Me.LabelDB = New System.Windows.Forms.Label()
        Me.TextProductFile = New System.Windows.Forms.TextBox()
        Me.TextInvoiceFile = New System.Windows.Forms.TextBox()
        Me.TextCompanyFile = New System.Windows.Forms.TextBox()
        Me.TextContactFile = New System.Windows.Forms.TextBox()
        Me.TextZipcodFile = New System.Windows.Forms.TextBox()
        Me.ButtonSelectProduct = New System.Windows.Forms.Button()
        Me.LabelProduct = New System.Windows.Forms.Label()
        Me.ButtonSelectInvoice = New System.Windows.Forms.Button()
        Me.LabelInvoice = New System.Windows.Forms.Label()
        Me.ButtonSelectFolder = New System.Windows.Forms.Button()
        Me.ButtonDisplayZipcod = New System.Windows.Forms.Button()
        Me.LabelDirectory = New System.Windows.Forms.Label()
        Me.ButtonSelectCompany = New System.Windows.Forms.Button()
        Me.ButtonSelectContact = New System.Windows.Forms.Button()
        Me.ButtonSelectZipcod = New System.Windows.Forms.Button()
        Me.LabelCompany = New System.Windows.Forms.Label()
        Me.LabelContact = New System.Windows.Forms.Label()
        Me.LabelZipcod = New System.Windows.Forms.Label()
        Me.TabPageXsl = New System.Windows.Forms.TabPage()
        Me.SelectXslDir = New System.Windows.Forms.RadioButton()
        Me.PanelXslDir = New System.Windows.Forms.Panel()
        Me.LabelProductXslDir = New System.Windows.Forms.Label()
        Me.TextProductDirXsl = New System.Windows.Forms.LinkLabel()
        Me.ButtonSelectProductXslDir = New System.Windows.Forms.Button()
        Me.TextCompanyDirXsl = New System.Windows.Forms.LinkLabel()
        Me.LabelContactXslDir = New System.Windows.Forms.Label()
        Me.LabelCompanyXslDir = New System.Windows.Forms.Label()
        Me.ButtonSelectContactXslDir = New System.Windows.Forms.Button()
        Me.TextInvoiceDirXsl = New System.Windows.Forms.LinkLabel()
        Me.ButtonSelectCompanyXslDir = New System.Windows.Forms.Button()
        Me.ButtonSelectInvoiceXslDir = New System.Windows.Forms.Button()
        Me.TextContactDirXsl = New System.Windows.Forms.LinkLabel()
        Me.LabelInvoiceXslDir = New System.Windows.Forms.Label()
        Me.PanelXslFile = New System.Windows.Forms.Panel()
        Me.LabelProductXsl = New System.Windows.Forms.Label()
        Me.TextProductFileXsl = New System.Windows.Forms.LinkLabel()
        Me.ButtonSelectProductXsl = New System.Windows.Forms.Button()
        Me.TextCompanyFileXsl = New System.Windows.Forms.LinkLabel()
        Me.LabelContactXsl = New System.Windows.Forms.Label()
        Me.LabelCompanyXsl = New System.Windows.Forms.Label()
        Me.ButtonSelectContactXsl = New System.Windows.Forms.Button()
        Me.TextInvoiceFileXsl = New System.Windows.Forms.LinkLabel()
        Me.ButtonSelectCompanyXsl = New System.Windows.Forms.Button()
        Me.ButtonSelectInvoiceXsl = New System.Windows.Forms.Button()
        Me.TextContactFileXsl = New System.Windows.Forms.LinkLabel()
        Me.LabelInvoiceXsl = New System.Windows.Forms.Label()
        Me.SelectXslFile = New System.Windows.Forms.RadioButton()
        Me.LabelXSL = New System.Windows.Forms.Label()
        Me.TabPageCategory = New System.Windows.Forms.TabPage()
        Me.ButtonHistoryStatusInit = New System.Windows.Forms.Button()
        Me.ListViewHistoryStatus = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LabelHistoryStatus = New System.Windows.Forms.Label()
        Me.LabelProductCategory = New System.Windows.Forms.Label()
        Me.TextProductCategory = New System.Windows.Forms.TextBox()
        Me.ButtonLinkProductCategory = New System.Windows.Forms.Button()
        Me.ButtonUpdateProductCategory = New System.Windows.Forms.Button()
        Me.ButtonHelpCategory = New System.Windows.Forms.Button()
        Me.CheckAddCategory = New System.Windows.Forms.CheckBox()
        Me.TextInvoiceCategory = New System.Windows.Forms.TextBox()
        Me.TextCompanyCategory = New System.Windows.Forms.TextBox()
        Me.TextContactCategory = New System.Windows.Forms.TextBox()
        Me.LabelCategory = New System.Windows.Forms.Label()
        Me.ButtonLinkInvoiceCategory = New System.Windows.Forms.Button()
        Me.ButtonLinkCompanyCategory = New System.Windows.Forms.Button()
        Me.ButtonLinkContactCategory = New System.Windows.Forms.Button()
        Me.ButtonUpdateInvoiceCategory = New System.Windows.Forms.Button()
        Me.LabelInvoiceCategory = New System.Windows.Forms.Label()
        Me.ButtonUpdateCompanyCategory = New System.Windows.Forms.Button()
        Me.LabelCompanyCategory = New System.Windows.Forms.Label()
        Me.ButtonUpdateContactCategory = New System.Windows.Forms.Button()
        Me.LabelContactCategory = New System.Windows.Forms.Label()
        Me.ImageListTabPage = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.TableLayoutCommand = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.PanelInformation.SuspendLayout()
        Me.ToolBarBackup.SuspendLayout()
        Me.TabProperty.SuspendLayout()
        Me.TabPageInformation.SuspendLayout()
        Me.TabPageDatabase.SuspendLayout()
        Me.TabPageXsl.SuspendLayout()
        Me.PanelXslDir.SuspendLayout()
        Me.PanelXslFile.SuspendLayout()
        Me.TabPageCategory.SuspendLayout()
        Me.TableLayoutCommand.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelInformation
        '
        Me.PanelInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelInformation.ColumnCount = 2
        Me.PanelInformation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 41.875!))
        Me.PanelInformation.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 58.125!))
        Me.PanelInformation.Controls.Add(Me.LabelEdition, 0, 8)
        Me.PanelInformation.Controls.Add(Me.PropertyPasswordValue, 1, 6)
        Me.PanelInformation.Controls.Add(Me.PropertyNotes, 1, 1)
        Me.PanelInformation.Controls.Add(Me.TitleLabel, 0, 0)
        Me.PanelInformation.Controls.Add(Me.PropertyTitle, 1, 0)
        Me.PanelInformation.Controls.Add(Me.NoteLabel, 0, 1)
        Me.PanelInformation.Controls.Add(Me.PropertyPasswordOn, 0, 6)
        Me.PanelInformation.Controls.Add(Me.DateCreateLabel, 0, 2)
        Me.PanelInformation.Controls.Add(Me.LabelDateCreate, 1, 2)
        Me.PanelInformation.Controls.Add(Me.LabelDateChange, 1, 3)
        Me.PanelInformation.Controls.Add(Me.DateChangeLabel, 0, 3)
        Me.PanelInformation.Controls.Add(Me.LabelDateAccess, 1, 4)
        Me.PanelInformation.Controls.Add(Me.DateAccessLabel, 0, 4)
        Me.PanelInformation.Controls.Add(Me.PropertyBackupOn, 0, 5)
        Me.PanelInformation.Controls.Add(Me.ToolBarBackup, 1, 5)
        Me.PanelInformation.Controls.Add(Me.PropertyPasswordValueVerif, 1, 7)
        Me.PanelInformation.Location = New System.Drawing.Point(2, 2)
        Me.PanelInformation.Name = "PanelInformation"
        Me.PanelInformation.RowCount = 9
        Me.PanelInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.PanelInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 97.0!))
        Me.PanelInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.PanelInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.PanelInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.PanelInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.PanelInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.PanelInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.PanelInformation.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.PanelInformation.Size = New System.Drawing.Size(548, 390)
        Me.PanelInformation.TabIndex = 2
        '
        'LabelEdition
        '
        Me.LabelEdition.BackColor = System.Drawing.Color.Transparent
        Me.PanelInformation.SetColumnSpan(Me.LabelEdition, 2)
        Me.LabelEdition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelEdition.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEdition.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelEdition.Location = New System.Drawing.Point(3, 274)
        Me.LabelEdition.Name = "LabelEdition"
        Me.LabelEdition.Size = New System.Drawing.Size(542, 116)
        Me.LabelEdition.TabIndex = 16
        Me.LabelEdition.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PropertyPasswordValue
        '
        Me.PropertyPasswordValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.PropertyPasswordValue.Enabled = False
        Me.PropertyPasswordValue.Location = New System.Drawing.Point(232, 221)
        Me.PropertyPasswordValue.Name = "PropertyPasswordValue"
        Me.PropertyPasswordValue.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PropertyPasswordValue.Size = New System.Drawing.Size(313, 20)
        Me.PropertyPasswordValue.TabIndex = 12
        '
        'PropertyNotes
        '
        Me.PropertyNotes.AcceptsReturn = True
        Me.PropertyNotes.AcceptsTab = True
        Me.PropertyNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyNotes.Location = New System.Drawing.Point(232, 27)
        Me.PropertyNotes.Multiline = True
        Me.PropertyNotes.Name = "PropertyNotes"
        Me.PropertyNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.PropertyNotes.Size = New System.Drawing.Size(313, 91)
        Me.PropertyNotes.TabIndex = 3
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoEllipsis = True
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.TitleLabel.Location = New System.Drawing.Point(192, 0)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TitleLabel.Size = New System.Drawing.Size(34, 24)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Titre :"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PropertyTitle
        '
        Me.PropertyTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PropertyTitle.Location = New System.Drawing.Point(232, 3)
        Me.PropertyTitle.Name = "PropertyTitle"
        Me.PropertyTitle.Size = New System.Drawing.Size(313, 20)
        Me.PropertyTitle.TabIndex = 1
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoEllipsis = True
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NoteLabel.Location = New System.Drawing.Point(3, 24)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NoteLabel.Size = New System.Drawing.Size(223, 13)
        Me.NoteLabel.TabIndex = 2
        Me.NoteLabel.Text = "Note :"
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PropertyPasswordOn
        '
        Me.PropertyPasswordOn.AutoSize = True
        Me.PropertyPasswordOn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyPasswordOn.Location = New System.Drawing.Point(3, 221)
        Me.PropertyPasswordOn.Name = "PropertyPasswordOn"
        Me.PropertyPasswordOn.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PropertyPasswordOn.Size = New System.Drawing.Size(223, 22)
        Me.PropertyPasswordOn.TabIndex = 11
        Me.PropertyPasswordOn.Text = "Sécuriser par un mot de passe"
        Me.PropertyPasswordOn.UseVisualStyleBackColor = True
        '
        'DateCreateLabel
        '
        Me.DateCreateLabel.AutoEllipsis = True
        Me.DateCreateLabel.AutoSize = True
        Me.DateCreateLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.DateCreateLabel.Location = New System.Drawing.Point(134, 121)
        Me.DateCreateLabel.Name = "DateCreateLabel"
        Me.DateCreateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateCreateLabel.Size = New System.Drawing.Size(92, 20)
        Me.DateCreateLabel.TabIndex = 5
        Me.DateCreateLabel.Text = "Date de création :"
        Me.DateCreateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelDateCreate
        '
        Me.LabelDateCreate.AutoSize = True
        Me.LabelDateCreate.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelDateCreate.Location = New System.Drawing.Point(232, 121)
        Me.LabelDateCreate.Name = "LabelDateCreate"
        Me.LabelDateCreate.Size = New System.Drawing.Size(16, 20)
        Me.LabelDateCreate.TabIndex = 7
        Me.LabelDateCreate.Text = "..."
        Me.LabelDateCreate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDateChange
        '
        Me.LabelDateChange.AutoSize = True
        Me.LabelDateChange.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelDateChange.Location = New System.Drawing.Point(232, 141)
        Me.LabelDateChange.Name = "LabelDateChange"
        Me.LabelDateChange.Size = New System.Drawing.Size(16, 25)
        Me.LabelDateChange.TabIndex = 8
        Me.LabelDateChange.Text = "..."
        Me.LabelDateChange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateChangeLabel
        '
        Me.DateChangeLabel.AutoEllipsis = True
        Me.DateChangeLabel.AutoSize = True
        Me.DateChangeLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.DateChangeLabel.Location = New System.Drawing.Point(116, 141)
        Me.DateChangeLabel.Name = "DateChangeLabel"
        Me.DateChangeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateChangeLabel.Size = New System.Drawing.Size(110, 25)
        Me.DateChangeLabel.TabIndex = 6
        Me.DateChangeLabel.Text = "Date de modification :"
        Me.DateChangeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelDateAccess
        '
        Me.LabelDateAccess.AutoSize = True
        Me.LabelDateAccess.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelDateAccess.Location = New System.Drawing.Point(232, 166)
        Me.LabelDateAccess.Name = "LabelDateAccess"
        Me.LabelDateAccess.Size = New System.Drawing.Size(16, 23)
        Me.LabelDateAccess.TabIndex = 10
        Me.LabelDateAccess.Text = "..."
        Me.LabelDateAccess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateAccessLabel
        '
        Me.DateAccessLabel.AutoEllipsis = True
        Me.DateAccessLabel.AutoSize = True
        Me.DateAccessLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.DateAccessLabel.Location = New System.Drawing.Point(55, 166)
        Me.DateAccessLabel.Name = "DateAccessLabel"
        Me.DateAccessLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateAccessLabel.Size = New System.Drawing.Size(171, 23)
        Me.DateAccessLabel.TabIndex = 9
        Me.DateAccessLabel.Text = "Date de dernier accès (fermeture) :"
        Me.DateAccessLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PropertyBackupOn
        '
        Me.PropertyBackupOn.AutoSize = True
        Me.PropertyBackupOn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyBackupOn.Location = New System.Drawing.Point(3, 192)
        Me.PropertyBackupOn.Name = "PropertyBackupOn"
        Me.PropertyBackupOn.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PropertyBackupOn.Size = New System.Drawing.Size(223, 23)
        Me.PropertyBackupOn.TabIndex = 14
        Me.PropertyBackupOn.Text = "Dossier dédié à la sauvegarde"
        Me.ToolTipLanguage.SetToolTip(Me.PropertyBackupOn, "Si non activé, le dossier global est utilisé - voir Options")
        Me.PropertyBackupOn.UseVisualStyleBackColor = True
        '
        'ToolBarBackup
        '
        Me.ToolBarBackup.AllowMerge = False
        Me.ToolBarBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolBarBackup.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarBackup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupFolderText, Me.ButtonBackupFolder})
        Me.ToolBarBackup.Location = New System.Drawing.Point(229, 189)
        Me.ToolBarBackup.Name = "ToolBarBackup"
        Me.ToolBarBackup.Size = New System.Drawing.Size(319, 29)
        Me.ToolBarBackup.TabIndex = 15
        '
        'BackupFolderText
        '
        Me.BackupFolderText.AutoToolTip = True
        Me.BackupFolderText.Enabled = False
        Me.BackupFolderText.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BackupFolderText.Name = "BackupFolderText"
        Me.BackupFolderText.ReadOnly = True
        Me.BackupFolderText.Size = New System.Drawing.Size(275, 29)
        '
        'ButtonBackupFolder
        '
        Me.ButtonBackupFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonBackupFolder.Enabled = False
        Me.ButtonBackupFolder.Image = My.Resources.Resources.folder
        Me.ButtonBackupFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonBackupFolder.Name = "ButtonBackupFolder"
        Me.ButtonBackupFolder.Size = New System.Drawing.Size(23, 26)
        Me.ButtonBackupFolder.Text = "Backup"
        Me.ButtonBackupFolder.ToolTipText = "Sélection du dossier des sauvegardes de la base"
        '
        'PropertyPasswordValueVerif
        '
        Me.PropertyPasswordValueVerif.Dock = System.Windows.Forms.DockStyle.Top
        Me.PropertyPasswordValueVerif.Enabled = False
        Me.PropertyPasswordValueVerif.Location = New System.Drawing.Point(232, 249)
        Me.PropertyPasswordValueVerif.Name = "PropertyPasswordValueVerif"
        Me.PropertyPasswordValueVerif.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PropertyPasswordValueVerif.Size = New System.Drawing.Size(313, 20)
        Me.PropertyPasswordValueVerif.TabIndex = 13
        '
        'TabProperty
        '
        Me.TabProperty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabProperty.Controls.Add(Me.TabPageInformation)
        Me.TabProperty.Controls.Add(Me.TabPageDatabase)
        Me.TabProperty.Controls.Add(Me.TabPageXsl)
        Me.TabProperty.Controls.Add(Me.TabPageCategory)
        Me.TabProperty.ImageList = Me.ImageListTabPage
        Me.TabProperty.Location = New System.Drawing.Point(0, 0)
        Me.TabProperty.Margin = New System.Windows.Forms.Padding(2)
        Me.TabProperty.Name = "TabProperty"
        Me.TabProperty.SelectedIndex = 0
        Me.TabProperty.ShowToolTips = True
        Me.TabProperty.Size = New System.Drawing.Size(561, 424)
        Me.TabProperty.TabIndex = 3
        '
        'TabPageInformation
        '
        Me.TabPageInformation.Controls.Add(Me.PanelInformation)
        Me.TabPageInformation.ImageIndex = 0
        Me.TabPageInformation.Location = New System.Drawing.Point(4, 23)
        Me.TabPageInformation.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageInformation.Name = "TabPageInformation"
        Me.TabPageInformation.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageInformation.Size = New System.Drawing.Size(553, 397)
        Me.TabPageInformation.TabIndex = 0
        Me.TabPageInformation.Text = "Information Générale"
        Me.TabPageInformation.UseVisualStyleBackColor = True
        '
        'TabPageDatabase
        '
        Me.TabPageDatabase.Controls.Add(Me.LabelShareware)
        Me.TabPageDatabase.Controls.Add(Me.LabelDirectoryData)
        Me.TabPageDatabase.Controls.Add(Me.LabelDB)
        Me.TabPageDatabase.Controls.Add(Me.TextProductFile)
        Me.TabPageDatabase.Controls.Add(Me.TextInvoiceFile)
        Me.TabPageDatabase.Controls.Add(Me.TextCompanyFile)
        Me.TabPageDatabase.Controls.Add(Me.TextContactFile)
        Me.TabPageDatabase.Controls.Add(Me.TextZipcodFile)
        Me.TabPageDatabase.Controls.Add(Me.ButtonSelectProduct)
        Me.TabPageDatabase.Controls.Add(Me.LabelProduct)
        Me.TabPageDatabase.Controls.Add(Me.ButtonSelectInvoice)
        Me.TabPageDatabase.Controls.Add(Me.LabelInvoice)
        Me.TabPageDatabase.Controls.Add(Me.ButtonSelectFolder)
        Me.TabPageDatabase.Controls.Add(Me.ButtonDisplayZipcod)
        Me.TabPageDatabase.Controls.Add(Me.LabelDirectory)
        Me.TabPageDatabase.Controls.Add(Me.ButtonSelectCompany)
        Me.TabPageDatabase.Controls.Add(Me.ButtonSelectContact)
        Me.TabPageDatabase.Controls.Add(Me.ButtonSelectZipcod)
        Me.TabPageDatabase.Controls.Add(Me.LabelCompany)
        Me.TabPageDatabase.Controls.Add(Me.LabelContact)
        Me.TabPageDatabase.Controls.Add(Me.LabelZipcod)
        Me.TabPageDatabase.ImageIndex = 1
        Me.TabPageDatabase.Location = New System.Drawing.Point(4, 23)
        Me.TabPageDatabase.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageDatabase.Name = "TabPageDatabase"
        Me.TabPageDatabase.Size = New System.Drawing.Size(553, 397)
        Me.TabPageDatabase.TabIndex = 3
        Me.TabPageDatabase.Text = "Bases de Données"
        Me.TabPageDatabase.UseVisualStyleBackColor = True
        '
        'LabelShareware
        '
        Me.LabelShareware.AutoEllipsis = True
        Me.LabelShareware.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelShareware.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelShareware.Image = My.Resources.Resources.BLQsoftware
        Me.LabelShareware.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelShareware.Location = New System.Drawing.Point(0, 341)
        Me.LabelShareware.Name = "LabelShareware"
        Me.LabelShareware.Size = New System.Drawing.Size(553, 56)
        Me.LabelShareware.TabIndex = 20
        Me.LabelShareware.TabStop = True
        Me.LabelShareware.Text = "www.galrizo-software.example"
        Me.LabelShareware.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelDirectoryData
        '
        Me.LabelDirectoryData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDirectoryData.Location = New System.Drawing.Point(170, 43)
        Me.LabelDirectoryData.Margin = New System.Windows.Forms.Padding(2)
        Me.LabelDirectoryData.Name = "LabelDirectoryData"
        Me.LabelDirectoryData.ReadOnly = True
        Me.LabelDirectoryData.Size = New System.Drawing.Size(352, 20)
        Me.LabelDirectoryData.TabIndex = 19
        Me.LabelDirectoryData.Text = ".../Mes Documents/..."
        '
        'LabelDB
        '
        Me.LabelDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDB.AutoEllipsis = True
        Me.LabelDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDB.Location = New System.Drawing.Point(8, 12)
        Me.LabelDB.Name = "LabelDB"
        Me.LabelDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDB.Size = New System.Drawing.Size(537, 17)
        Me.LabelDB.TabIndex = 18
        Me.LabelDB.Text = "Désignation des fichiers de données associés à la base courante"
        Me.LabelDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextProductFile
        '
        Me.TextProductFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextProductFile.Location = New System.Drawing.Point(170, 212)
        Me.TextProductFile.Margin = New System.Windows.Forms.Padding(2)
        Me.TextProductFile.Name = "TextProductFile"
        Me.TextProductFile.ReadOnly = True
        Me.TextProductFile.Size = New System.Drawing.Size(352, 20)
        Me.TextProductFile.TabIndex = 16
        '
        'TextInvoiceFile
        '
        Me.TextInvoiceFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextInvoiceFile.Location = New System.Drawing.Point(170, 180)
        Me.TextInvoiceFile.Margin = New System.Windows.Forms.Padding(2)
        Me.TextInvoiceFile.Name = "TextInvoiceFile"
        Me.TextInvoiceFile.ReadOnly = True
        Me.TextInvoiceFile.Size = New System.Drawing.Size(352, 20)
        Me.TextInvoiceFile.TabIndex = 13
        Me.TextInvoiceFile.Visible = False
        '
        'TextCompanyFile
        '
        Me.TextCompanyFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextCompanyFile.Location = New System.Drawing.Point(170, 149)
        Me.TextCompanyFile.Margin = New System.Windows.Forms.Padding(2)
        Me.TextCompanyFile.Name = "TextCompanyFile"
        Me.TextCompanyFile.ReadOnly = True
        Me.TextCompanyFile.Size = New System.Drawing.Size(352, 20)
        Me.TextCompanyFile.TabIndex = 8
        '
        'TextContactFile
        '
        Me.TextContactFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextContactFile.Location = New System.Drawing.Point(170, 117)
        Me.TextContactFile.Margin = New System.Windows.Forms.Padding(2)
        Me.TextContactFile.Name = "TextContactFile"
        Me.TextContactFile.ReadOnly = True
        Me.TextContactFile.Size = New System.Drawing.Size(352, 20)
        Me.TextContactFile.TabIndex = 6
        '
        'TextZipcodFile
        '
        Me.TextZipcodFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextZipcodFile.Location = New System.Drawing.Point(170, 82)
        Me.TextZipcodFile.Margin = New System.Windows.Forms.Padding(2)
        Me.TextZipcodFile.Name = "TextZipcodFile"
        Me.TextZipcodFile.ReadOnly = True
        Me.TextZipcodFile.Size = New System.Drawing.Size(352, 20)
        Me.TextZipcodFile.TabIndex = 3
        '
        'ButtonSelectProduct
        '
        Me.ButtonSelectProduct.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectProduct.FlatAppearance.BorderSize = 0
        Me.ButtonSelectProduct.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectProduct.Image = CType(resources.GetObject("ButtonSelectProduct.Image"), System.Drawing.Image)
        Me.ButtonSelectProduct.Location = New System.Drawing.Point(521, 210)
        Me.ButtonSelectProduct.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectProduct.Name = "ButtonSelectProduct"
        Me.ButtonSelectProduct.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectProduct.TabIndex = 17
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectProduct, "Sélection du fichier des Produits")
        Me.ButtonSelectProduct.UseVisualStyleBackColor = True
        '
        'LabelProduct
        '
        Me.LabelProduct.AutoEllipsis = True
        Me.LabelProduct.Image = My.Resources.Resources.Component
        Me.LabelProduct.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelProduct.Location = New System.Drawing.Point(7, 213)
        Me.LabelProduct.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelProduct.Name = "LabelProduct"
        Me.LabelProduct.Size = New System.Drawing.Size(157, 18)
        Me.LabelProduct.TabIndex = 15
        Me.LabelProduct.Text = "Produit et Service"
        Me.LabelProduct.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonSelectInvoice
        '
        Me.ButtonSelectInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectInvoice.FlatAppearance.BorderSize = 0
        Me.ButtonSelectInvoice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectInvoice.Image = CType(resources.GetObject("ButtonSelectInvoice.Image"), System.Drawing.Image)
        Me.ButtonSelectInvoice.Location = New System.Drawing.Point(521, 178)
        Me.ButtonSelectInvoice.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectInvoice.Name = "ButtonSelectInvoice"
        Me.ButtonSelectInvoice.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectInvoice.TabIndex = 14
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectInvoice, "Sélection du fichier des Sociétés")
        Me.ButtonSelectInvoice.UseVisualStyleBackColor = True
        Me.ButtonSelectInvoice.Visible = False
        '
        'LabelInvoice
        '
        Me.LabelInvoice.AutoEllipsis = True
        Me.LabelInvoice.Image = CType(resources.GetObject("LabelInvoice.Image"), System.Drawing.Image)
        Me.LabelInvoice.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelInvoice.Location = New System.Drawing.Point(7, 181)
        Me.LabelInvoice.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelInvoice.Name = "LabelInvoice"
        Me.LabelInvoice.Size = New System.Drawing.Size(157, 18)
        Me.LabelInvoice.TabIndex = 12
        Me.LabelInvoice.Text = "Facturation"
        Me.LabelInvoice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelInvoice.Visible = False
        '
        'ButtonSelectFolder
        '
        Me.ButtonSelectFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectFolder.FlatAppearance.BorderSize = 0
        Me.ButtonSelectFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectFolder.Image = My.Resources.Resources.folder
        Me.ButtonSelectFolder.Location = New System.Drawing.Point(521, 39)
        Me.ButtonSelectFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectFolder.Name = "ButtonSelectFolder"
        Me.ButtonSelectFolder.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectFolder.TabIndex = 11
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectFolder, "Sélection du répertoire d'enregistrement des bases")
        Me.ButtonSelectFolder.UseVisualStyleBackColor = True
        '
        'ButtonDisplayZipcod
        '
        Me.ButtonDisplayZipcod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonDisplayZipcod.Enabled = False
        Me.ButtonDisplayZipcod.FlatAppearance.BorderSize = 0
        Me.ButtonDisplayZipcod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonDisplayZipcod.Image = CType(resources.GetObject("ButtonDisplayZipcod.Image"), System.Drawing.Image)
        Me.ButtonDisplayZipcod.Location = New System.Drawing.Point(497, 80)
        Me.ButtonDisplayZipcod.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonDisplayZipcod.Name = "ButtonDisplayZipcod"
        Me.ButtonDisplayZipcod.Size = New System.Drawing.Size(24, 24)
        Me.ButtonDisplayZipcod.TabIndex = 4
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDisplayZipcod, "Affichage des Codes Postaux")
        Me.ButtonDisplayZipcod.UseVisualStyleBackColor = True
        '
        'LabelDirectory
        '
        Me.LabelDirectory.AutoEllipsis = True
        Me.LabelDirectory.Image = CType(resources.GetObject("LabelDirectory.Image"), System.Drawing.Image)
        Me.LabelDirectory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelDirectory.Location = New System.Drawing.Point(7, 42)
        Me.LabelDirectory.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDirectory.Name = "LabelDirectory"
        Me.LabelDirectory.Size = New System.Drawing.Size(157, 19)
        Me.LabelDirectory.TabIndex = 9
        Me.LabelDirectory.Text = "Dossier des données"
        Me.LabelDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonSelectCompany
        '
        Me.ButtonSelectCompany.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectCompany.FlatAppearance.BorderSize = 0
        Me.ButtonSelectCompany.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectCompany.Image = CType(resources.GetObject("ButtonSelectCompany.Image"), System.Drawing.Image)
        Me.ButtonSelectCompany.Location = New System.Drawing.Point(521, 147)
        Me.ButtonSelectCompany.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectCompany.Name = "ButtonSelectCompany"
        Me.ButtonSelectCompany.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectCompany.TabIndex = 9
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectCompany, "Sélection du fichier des Sociétés")
        Me.ButtonSelectCompany.UseVisualStyleBackColor = True
        '
        'ButtonSelectContact
        '
        Me.ButtonSelectContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectContact.FlatAppearance.BorderSize = 0
        Me.ButtonSelectContact.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectContact.Image = CType(resources.GetObject("ButtonSelectContact.Image"), System.Drawing.Image)
        Me.ButtonSelectContact.Location = New System.Drawing.Point(521, 115)
        Me.ButtonSelectContact.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectContact.Name = "ButtonSelectContact"
        Me.ButtonSelectContact.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectContact.TabIndex = 7
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectContact, "Sélection du fichier des Contacts")
        Me.ButtonSelectContact.UseVisualStyleBackColor = True
        '
        'ButtonSelectZipcod
        '
        Me.ButtonSelectZipcod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectZipcod.FlatAppearance.BorderSize = 0
        Me.ButtonSelectZipcod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectZipcod.Image = CType(resources.GetObject("ButtonSelectZipcod.Image"), System.Drawing.Image)
        Me.ButtonSelectZipcod.Location = New System.Drawing.Point(521, 80)
        Me.ButtonSelectZipcod.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectZipcod.Name = "ButtonSelectZipcod"
        Me.ButtonSelectZipcod.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectZipcod.TabIndex = 5
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectZipcod, "Sélection du fichier des Codes Postaux")
        Me.ButtonSelectZipcod.UseVisualStyleBackColor = True
        '
        'LabelCompany
        '
        Me.LabelCompany.AutoEllipsis = True
        Me.LabelCompany.Image = My.Resources.Resources.Companyx16
        Me.LabelCompany.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCompany.Location = New System.Drawing.Point(7, 150)
        Me.LabelCompany.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelCompany.Name = "LabelCompany"
        Me.LabelCompany.Size = New System.Drawing.Size(157, 18)
        Me.LabelCompany.TabIndex = 2
        Me.LabelCompany.Text = "Société"
        Me.LabelCompany.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelContact
        '
        Me.LabelContact.AutoEllipsis = True
        Me.LabelContact.Image = CType(resources.GetObject("LabelContact.Image"), System.Drawing.Image)
        Me.LabelContact.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelContact.Location = New System.Drawing.Point(7, 118)
        Me.LabelContact.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelContact.Name = "LabelContact"
        Me.LabelContact.Size = New System.Drawing.Size(157, 18)
        Me.LabelContact.TabIndex = 1
        Me.LabelContact.Text = "Contact"
        Me.LabelContact.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelZipcod
        '
        Me.LabelZipcod.AutoEllipsis = True
        Me.LabelZipcod.Image = CType(resources.GetObject("LabelZipcod.Image"), System.Drawing.Image)
        Me.LabelZipcod.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelZipcod.Location = New System.Drawing.Point(7, 83)
        Me.LabelZipcod.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelZipcod.Name = "LabelZipcod"
        Me.LabelZipcod.Size = New System.Drawing.Size(157, 18)
        Me.LabelZipcod.TabIndex = 0
        Me.LabelZipcod.Text = "Code Postal"
        Me.LabelZipcod.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPageXsl
        '
        Me.TabPageXsl.Controls.Add(Me.SelectXslDir)
        Me.TabPageXsl.Controls.Add(Me.PanelXslDir)
        Me.TabPageXsl.Controls.Add(Me.PanelXslFile)
        Me.TabPageXsl.Controls.Add(Me.SelectXslFile)
        Me.TabPageXsl.Controls.Add(Me.LabelXSL)
        Me.TabPageXsl.ImageIndex = 2
        Me.TabPageXsl.Location = New System.Drawing.Point(4, 23)
        Me.TabPageXsl.Name = "TabPageXsl"
        Me.TabPageXsl.Size = New System.Drawing.Size(553, 397)
        Me.TabPageXsl.TabIndex = 4
        Me.TabPageXsl.Text = "Affichage Fiche"
        Me.TabPageXsl.UseVisualStyleBackColor = True
        '
        'SelectXslDir
        '
        Me.SelectXslDir.Checked = True
        Me.SelectXslDir.Location = New System.Drawing.Point(8, 192)
        Me.SelectXslDir.Name = "SelectXslDir"
        Me.SelectXslDir.Size = New System.Drawing.Size(538, 22)
        Me.SelectXslDir.TabIndex = 33
        Me.SelectXslDir.TabStop = True
        Me.SelectXslDir.Text = "Utiliser un répertoire de désignation des fichiers XSL associés à la langue :"
        Me.SelectXslDir.UseVisualStyleBackColor = True
        '
        'PanelXslDir
        '
        Me.PanelXslDir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelXslDir.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelXslDir.Controls.Add(Me.LabelProductXslDir)
        Me.PanelXslDir.Controls.Add(Me.TextProductDirXsl)
        Me.PanelXslDir.Controls.Add(Me.ButtonSelectProductXslDir)
        Me.PanelXslDir.Controls.Add(Me.TextCompanyDirXsl)
        Me.PanelXslDir.Controls.Add(Me.LabelContactXslDir)
        Me.PanelXslDir.Controls.Add(Me.LabelCompanyXslDir)
        Me.PanelXslDir.Controls.Add(Me.ButtonSelectContactXslDir)
        Me.PanelXslDir.Controls.Add(Me.TextInvoiceDirXsl)
        Me.PanelXslDir.Controls.Add(Me.ButtonSelectCompanyXslDir)
        Me.PanelXslDir.Controls.Add(Me.ButtonSelectInvoiceXslDir)
        Me.PanelXslDir.Controls.Add(Me.TextContactDirXsl)
        Me.PanelXslDir.Controls.Add(Me.LabelInvoiceXslDir)
        Me.PanelXslDir.Location = New System.Drawing.Point(13, 217)
        Me.PanelXslDir.Name = "PanelXslDir"
        Me.PanelXslDir.Size = New System.Drawing.Size(533, 123)
        Me.PanelXslDir.TabIndex = 32
        '
        'LabelProductXslDir
        '
        Me.LabelProductXslDir.AutoEllipsis = True
        Me.LabelProductXslDir.Image = My.Resources.Resources.Component
        Me.LabelProductXslDir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelProductXslDir.Location = New System.Drawing.Point(8, 91)
        Me.LabelProductXslDir.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelProductXslDir.Name = "LabelProductXslDir"
        Me.LabelProductXslDir.Size = New System.Drawing.Size(137, 18)
        Me.LabelProductXslDir.TabIndex = 29
        Me.LabelProductXslDir.Text = "Produit et Service"
        Me.LabelProductXslDir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextProductDirXsl
        '
        Me.TextProductDirXsl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextProductDirXsl.AutoEllipsis = True
        Me.TextProductDirXsl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextProductDirXsl.Location = New System.Drawing.Point(149, 90)
        Me.TextProductDirXsl.Name = "TextProductDirXsl"
        Me.TextProductDirXsl.Size = New System.Drawing.Size(346, 20)
        Me.TextProductDirXsl.TabIndex = 27
        Me.TextProductDirXsl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TextProductDirXsl.Visible = False
        '
        'ButtonSelectProductXslDir
        '
        Me.ButtonSelectProductXslDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectProductXslDir.FlatAppearance.BorderSize = 0
        Me.ButtonSelectProductXslDir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectProductXslDir.Image = My.Resources.Resources.folder
        Me.ButtonSelectProductXslDir.Location = New System.Drawing.Point(500, 88)
        Me.ButtonSelectProductXslDir.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectProductXslDir.Name = "ButtonSelectProductXslDir"
        Me.ButtonSelectProductXslDir.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectProductXslDir.TabIndex = 26
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectProductXslDir, "Sélection du répertoire Xsl pour le formatage de l'affichage d'un Produit et Serv" &
                "ice")
        Me.ButtonSelectProductXslDir.UseVisualStyleBackColor = True
        Me.ButtonSelectProductXslDir.Visible = False
        '
        'TextCompanyDirXsl
        '
        Me.TextCompanyDirXsl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextCompanyDirXsl.AutoEllipsis = True
        Me.TextCompanyDirXsl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextCompanyDirXsl.Location = New System.Drawing.Point(149, 34)
        Me.TextCompanyDirXsl.Name = "TextCompanyDirXsl"
        Me.TextCompanyDirXsl.Size = New System.Drawing.Size(346, 20)
        Me.TextCompanyDirXsl.TabIndex = 21
        Me.TextCompanyDirXsl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelContactXslDir
        '
        Me.LabelContactXslDir.AutoEllipsis = True
        Me.LabelContactXslDir.Image = CType(resources.GetObject("LabelContactXslDir.Image"), System.Drawing.Image)
        Me.LabelContactXslDir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelContactXslDir.Location = New System.Drawing.Point(11, 7)
        Me.LabelContactXslDir.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelContactXslDir.Name = "LabelContactXslDir"
        Me.LabelContactXslDir.Size = New System.Drawing.Size(134, 18)
        Me.LabelContactXslDir.TabIndex = 10
        Me.LabelContactXslDir.Text = "Contact"
        Me.LabelContactXslDir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCompanyXslDir
        '
        Me.LabelCompanyXslDir.AutoEllipsis = True
        Me.LabelCompanyXslDir.Image = My.Resources.Resources.Companyx16
        Me.LabelCompanyXslDir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCompanyXslDir.Location = New System.Drawing.Point(11, 34)
        Me.LabelCompanyXslDir.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelCompanyXslDir.Name = "LabelCompanyXslDir"
        Me.LabelCompanyXslDir.Size = New System.Drawing.Size(134, 18)
        Me.LabelCompanyXslDir.TabIndex = 11
        Me.LabelCompanyXslDir.Text = "Société"
        Me.LabelCompanyXslDir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonSelectContactXslDir
        '
        Me.ButtonSelectContactXslDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectContactXslDir.FlatAppearance.BorderSize = 0
        Me.ButtonSelectContactXslDir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectContactXslDir.Image = My.Resources.Resources.folder
        Me.ButtonSelectContactXslDir.Location = New System.Drawing.Point(500, 4)
        Me.ButtonSelectContactXslDir.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectContactXslDir.Name = "ButtonSelectContactXslDir"
        Me.ButtonSelectContactXslDir.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectContactXslDir.TabIndex = 13
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectContactXslDir, "Sélection du répertoire Xsl pour le formatage de l'affichage d'un Contact")
        Me.ButtonSelectContactXslDir.UseVisualStyleBackColor = True
        '
        'TextInvoiceDirXsl
        '
        Me.TextInvoiceDirXsl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextInvoiceDirXsl.AutoEllipsis = True
        Me.TextInvoiceDirXsl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextInvoiceDirXsl.Location = New System.Drawing.Point(149, 62)
        Me.TextInvoiceDirXsl.Name = "TextInvoiceDirXsl"
        Me.TextInvoiceDirXsl.Size = New System.Drawing.Size(346, 20)
        Me.TextInvoiceDirXsl.TabIndex = 24
        Me.TextInvoiceDirXsl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TextInvoiceDirXsl.Visible = False
        '
        'ButtonSelectCompanyXslDir
        '
        Me.ButtonSelectCompanyXslDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectCompanyXslDir.FlatAppearance.BorderSize = 0
        Me.ButtonSelectCompanyXslDir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectCompanyXslDir.Image = My.Resources.Resources.folder
        Me.ButtonSelectCompanyXslDir.Location = New System.Drawing.Point(500, 32)
        Me.ButtonSelectCompanyXslDir.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectCompanyXslDir.Name = "ButtonSelectCompanyXslDir"
        Me.ButtonSelectCompanyXslDir.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectCompanyXslDir.TabIndex = 15
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectCompanyXslDir, "Sélection du répertoire Xsl pour le formatage de l'affichage d'une Société")
        Me.ButtonSelectCompanyXslDir.UseVisualStyleBackColor = True
        '
        'ButtonSelectInvoiceXslDir
        '
        Me.ButtonSelectInvoiceXslDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectInvoiceXslDir.FlatAppearance.BorderSize = 0
        Me.ButtonSelectInvoiceXslDir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectInvoiceXslDir.Image = My.Resources.Resources.folder
        Me.ButtonSelectInvoiceXslDir.Location = New System.Drawing.Point(500, 60)
        Me.ButtonSelectInvoiceXslDir.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectInvoiceXslDir.Name = "ButtonSelectInvoiceXslDir"
        Me.ButtonSelectInvoiceXslDir.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectInvoiceXslDir.TabIndex = 23
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectInvoiceXslDir, "Sélection du répertoire Xsl pour le formatage de l'affichage d'une Facturation")
        Me.ButtonSelectInvoiceXslDir.UseVisualStyleBackColor = True
        Me.ButtonSelectInvoiceXslDir.Visible = False
        '
        'TextContactDirXsl
        '
        Me.TextContactDirXsl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextContactDirXsl.AutoEllipsis = True
        Me.TextContactDirXsl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextContactDirXsl.Location = New System.Drawing.Point(149, 6)
        Me.TextContactDirXsl.Name = "TextContactDirXsl"
        Me.TextContactDirXsl.Size = New System.Drawing.Size(346, 20)
        Me.TextContactDirXsl.TabIndex = 20
        Me.TextContactDirXsl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelInvoiceXslDir
        '
        Me.LabelInvoiceXslDir.AutoEllipsis = True
        Me.LabelInvoiceXslDir.Image = CType(resources.GetObject("LabelInvoiceXslDir.Image"), System.Drawing.Image)
        Me.LabelInvoiceXslDir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelInvoiceXslDir.Location = New System.Drawing.Point(11, 61)
        Me.LabelInvoiceXslDir.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelInvoiceXslDir.Name = "LabelInvoiceXslDir"
        Me.LabelInvoiceXslDir.Size = New System.Drawing.Size(134, 18)
        Me.LabelInvoiceXslDir.TabIndex = 25
        Me.LabelInvoiceXslDir.Text = "Facturation"
        Me.LabelInvoiceXslDir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelInvoiceXslDir.Visible = False
        '
        'PanelXslFile
        '
        Me.PanelXslFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelXslFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelXslFile.Controls.Add(Me.LabelProductXsl)
        Me.PanelXslFile.Controls.Add(Me.TextProductFileXsl)
        Me.PanelXslFile.Controls.Add(Me.ButtonSelectProductXsl)
        Me.PanelXslFile.Controls.Add(Me.TextCompanyFileXsl)
        Me.PanelXslFile.Controls.Add(Me.LabelContactXsl)
        Me.PanelXslFile.Controls.Add(Me.LabelCompanyXsl)
        Me.PanelXslFile.Controls.Add(Me.ButtonSelectContactXsl)
        Me.PanelXslFile.Controls.Add(Me.TextInvoiceFileXsl)
        Me.PanelXslFile.Controls.Add(Me.ButtonSelectCompanyXsl)
        Me.PanelXslFile.Controls.Add(Me.ButtonSelectInvoiceXsl)
        Me.PanelXslFile.Controls.Add(Me.TextContactFileXsl)
        Me.PanelXslFile.Controls.Add(Me.LabelInvoiceXsl)
        Me.PanelXslFile.Enabled = False
        Me.PanelXslFile.Location = New System.Drawing.Point(12, 58)
        Me.PanelXslFile.Name = "PanelXslFile"
        Me.PanelXslFile.Size = New System.Drawing.Size(533, 122)
        Me.PanelXslFile.TabIndex = 31
        '
        'LabelProductXsl
        '
        Me.LabelProductXsl.AutoEllipsis = True
        Me.LabelProductXsl.Image = My.Resources.Resources.Component
        Me.LabelProductXsl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelProductXsl.Location = New System.Drawing.Point(9, 94)
        Me.LabelProductXsl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelProductXsl.Name = "LabelProductXsl"
        Me.LabelProductXsl.Size = New System.Drawing.Size(137, 18)
        Me.LabelProductXsl.TabIndex = 28
        Me.LabelProductXsl.Text = "Produit et Service"
        Me.LabelProductXsl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextProductFileXsl
        '
        Me.TextProductFileXsl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextProductFileXsl.AutoEllipsis = True
        Me.TextProductFileXsl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextProductFileXsl.Location = New System.Drawing.Point(149, 93)
        Me.TextProductFileXsl.Name = "TextProductFileXsl"
        Me.TextProductFileXsl.Size = New System.Drawing.Size(346, 20)
        Me.TextProductFileXsl.TabIndex = 27
        Me.TextProductFileXsl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TextProductFileXsl.Visible = False
        '
        'ButtonSelectProductXsl
        '
        Me.ButtonSelectProductXsl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectProductXsl.FlatAppearance.BorderSize = 0
        Me.ButtonSelectProductXsl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectProductXsl.Image = CType(resources.GetObject("ButtonSelectProductXsl.Image"), System.Drawing.Image)
        Me.ButtonSelectProductXsl.Location = New System.Drawing.Point(500, 91)
        Me.ButtonSelectProductXsl.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectProductXsl.Name = "ButtonSelectProductXsl"
        Me.ButtonSelectProductXsl.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectProductXsl.TabIndex = 26
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectProductXsl, "Sélection du fichier Xsl de formatage pour les Produits et Services")
        Me.ButtonSelectProductXsl.UseVisualStyleBackColor = True
        Me.ButtonSelectProductXsl.Visible = False
        '
        'TextCompanyFileXsl
        '
        Me.TextCompanyFileXsl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextCompanyFileXsl.AutoEllipsis = True
        Me.TextCompanyFileXsl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextCompanyFileXsl.Location = New System.Drawing.Point(149, 35)
        Me.TextCompanyFileXsl.Name = "TextCompanyFileXsl"
        Me.TextCompanyFileXsl.Size = New System.Drawing.Size(346, 20)
        Me.TextCompanyFileXsl.TabIndex = 21
        Me.TextCompanyFileXsl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelContactXsl
        '
        Me.LabelContactXsl.AutoEllipsis = True
        Me.LabelContactXsl.Image = CType(resources.GetObject("LabelContactXsl.Image"), System.Drawing.Image)
        Me.LabelContactXsl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelContactXsl.Location = New System.Drawing.Point(9, 7)
        Me.LabelContactXsl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelContactXsl.Name = "LabelContactXsl"
        Me.LabelContactXsl.Size = New System.Drawing.Size(137, 18)
        Me.LabelContactXsl.TabIndex = 10
        Me.LabelContactXsl.Text = "Contact"
        Me.LabelContactXsl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCompanyXsl
        '
        Me.LabelCompanyXsl.AutoEllipsis = True
        Me.LabelCompanyXsl.Image = My.Resources.Resources.Companyx16
        Me.LabelCompanyXsl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCompanyXsl.Location = New System.Drawing.Point(9, 36)
        Me.LabelCompanyXsl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelCompanyXsl.Name = "LabelCompanyXsl"
        Me.LabelCompanyXsl.Size = New System.Drawing.Size(137, 18)
        Me.LabelCompanyXsl.TabIndex = 11
        Me.LabelCompanyXsl.Text = "Société"
        Me.LabelCompanyXsl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonSelectContactXsl
        '
        Me.ButtonSelectContactXsl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectContactXsl.FlatAppearance.BorderSize = 0
        Me.ButtonSelectContactXsl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectContactXsl.Image = CType(resources.GetObject("ButtonSelectContactXsl.Image"), System.Drawing.Image)
        Me.ButtonSelectContactXsl.Location = New System.Drawing.Point(500, 4)
        Me.ButtonSelectContactXsl.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectContactXsl.Name = "ButtonSelectContactXsl"
        Me.ButtonSelectContactXsl.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectContactXsl.TabIndex = 13
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectContactXsl, "Sélection du fichier Xsl de formatage pour les Contacts")
        Me.ButtonSelectContactXsl.UseVisualStyleBackColor = True
        '
        'TextInvoiceFileXsl
        '
        Me.TextInvoiceFileXsl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextInvoiceFileXsl.AutoEllipsis = True
        Me.TextInvoiceFileXsl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextInvoiceFileXsl.Location = New System.Drawing.Point(149, 64)
        Me.TextInvoiceFileXsl.Name = "TextInvoiceFileXsl"
        Me.TextInvoiceFileXsl.Size = New System.Drawing.Size(346, 20)
        Me.TextInvoiceFileXsl.TabIndex = 24
        Me.TextInvoiceFileXsl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TextInvoiceFileXsl.Visible = False
        '
        'ButtonSelectCompanyXsl
        '
        Me.ButtonSelectCompanyXsl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectCompanyXsl.FlatAppearance.BorderSize = 0
        Me.ButtonSelectCompanyXsl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectCompanyXsl.Image = CType(resources.GetObject("ButtonSelectCompanyXsl.Image"), System.Drawing.Image)
        Me.ButtonSelectCompanyXsl.Location = New System.Drawing.Point(500, 33)
        Me.ButtonSelectCompanyXsl.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectCompanyXsl.Name = "ButtonSelectCompanyXsl"
        Me.ButtonSelectCompanyXsl.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectCompanyXsl.TabIndex = 15
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectCompanyXsl, "Sélection du fichier Xsl de formatage pour les Sociétés")
        Me.ButtonSelectCompanyXsl.UseVisualStyleBackColor = True
        '
        'ButtonSelectInvoiceXsl
        '
        Me.ButtonSelectInvoiceXsl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectInvoiceXsl.FlatAppearance.BorderSize = 0
        Me.ButtonSelectInvoiceXsl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectInvoiceXsl.Image = CType(resources.GetObject("ButtonSelectInvoiceXsl.Image"), System.Drawing.Image)
        Me.ButtonSelectInvoiceXsl.Location = New System.Drawing.Point(500, 62)
        Me.ButtonSelectInvoiceXsl.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectInvoiceXsl.Name = "ButtonSelectInvoiceXsl"
        Me.ButtonSelectInvoiceXsl.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectInvoiceXsl.TabIndex = 23
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectInvoiceXsl, "Sélection du fichier Xsl de formatage pour les Facturations")
        Me.ButtonSelectInvoiceXsl.UseVisualStyleBackColor = True
        Me.ButtonSelectInvoiceXsl.Visible = False
        '
        'TextContactFileXsl
        '
        Me.TextContactFileXsl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextContactFileXsl.AutoEllipsis = True
        Me.TextContactFileXsl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextContactFileXsl.Location = New System.Drawing.Point(149, 6)
        Me.TextContactFileXsl.Name = "TextContactFileXsl"
        Me.TextContactFileXsl.Size = New System.Drawing.Size(346, 20)
        Me.TextContactFileXsl.TabIndex = 20
        Me.TextContactFileXsl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelInvoiceXsl
        '
        Me.LabelInvoiceXsl.AutoEllipsis = True
        Me.LabelInvoiceXsl.Image = CType(resources.GetObject("LabelInvoiceXsl.Image"), System.Drawing.Image)
        Me.LabelInvoiceXsl.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelInvoiceXsl.Location = New System.Drawing.Point(9, 65)
        Me.LabelInvoiceXsl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelInvoiceXsl.Name = "LabelInvoiceXsl"
        Me.LabelInvoiceXsl.Size = New System.Drawing.Size(137, 18)
        Me.LabelInvoiceXsl.TabIndex = 25
        Me.LabelInvoiceXsl.Text = "Facturation"
        Me.LabelInvoiceXsl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelInvoiceXsl.Visible = False
        '
        'SelectXslFile
        '
        Me.SelectXslFile.Location = New System.Drawing.Point(8, 33)
        Me.SelectXslFile.Name = "SelectXslFile"
        Me.SelectXslFile.Size = New System.Drawing.Size(536, 22)
        Me.SelectXslFile.TabIndex = 30
        Me.SelectXslFile.Text = "Utiliser un fichier XSL précis :"
        Me.SelectXslFile.UseVisualStyleBackColor = True
        '
        'LabelXSL
        '
        Me.LabelXSL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelXSL.AutoEllipsis = True
        Me.LabelXSL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelXSL.Location = New System.Drawing.Point(8, 12)
        Me.LabelXSL.Name = "LabelXSL"
        Me.LabelXSL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelXSL.Size = New System.Drawing.Size(536, 17)
        Me.LabelXSL.TabIndex = 19
        Me.LabelXSL.Text = "Désignation des fichiers XSL associés à l'affichage des données"
        Me.LabelXSL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPageCategory
        '
        Me.TabPageCategory.Controls.Add(Me.ButtonHistoryStatusInit)
        Me.TabPageCategory.Controls.Add(Me.ListViewHistoryStatus)
        Me.TabPageCategory.Controls.Add(Me.LabelHistoryStatus)
        Me.TabPageCategory.Controls.Add(Me.LabelProductCategory)
        Me.TabPageCategory.Controls.Add(Me.TextProductCategory)
        Me.TabPageCategory.Controls.Add(Me.ButtonLinkProductCategory)
        Me.TabPageCategory.Controls.Add(Me.ButtonUpdateProductCategory)
        Me.TabPageCategory.Controls.Add(Me.ButtonHelpCategory)
        Me.TabPageCategory.Controls.Add(Me.CheckAddCategory)
        Me.TabPageCategory.Controls.Add(Me.TextInvoiceCategory)
        Me.TabPageCategory.Controls.Add(Me.TextCompanyCategory)
        Me.TabPageCategory.Controls.Add(Me.TextContactCategory)
        Me.TabPageCategory.Controls.Add(Me.LabelCategory)
        Me.TabPageCategory.Controls.Add(Me.ButtonLinkInvoiceCategory)
        Me.TabPageCategory.Controls.Add(Me.ButtonLinkCompanyCategory)
        Me.TabPageCategory.Controls.Add(Me.ButtonLinkContactCategory)
        Me.TabPageCategory.Controls.Add(Me.ButtonUpdateInvoiceCategory)
        Me.TabPageCategory.Controls.Add(Me.LabelInvoiceCategory)
        Me.TabPageCategory.Controls.Add(Me.ButtonUpdateCompanyCategory)
        Me.TabPageCategory.Controls.Add(Me.LabelCompanyCategory)
        Me.TabPageCategory.Controls.Add(Me.ButtonUpdateContactCategory)
        Me.TabPageCategory.Controls.Add(Me.LabelContactCategory)
        Me.TabPageCategory.ImageIndex = 3
        Me.TabPageCategory.Location = New System.Drawing.Point(4, 23)
        Me.TabPageCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageCategory.Name = "TabPageCategory"
        Me.TabPageCategory.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPageCategory.Size = New System.Drawing.Size(553, 397)
        Me.TabPageCategory.TabIndex = 1
        Me.TabPageCategory.Text = "Catégories"
        Me.TabPageCategory.UseVisualStyleBackColor = True
        '
        'ButtonHistoryStatusInit
        '
        Me.ButtonHistoryStatusInit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonHistoryStatusInit.FlatAppearance.BorderSize = 0
        Me.ButtonHistoryStatusInit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHistoryStatusInit.Image = My.Resources.Resources.Init
        Me.ButtonHistoryStatusInit.Location = New System.Drawing.Point(493, 227)
        Me.ButtonHistoryStatusInit.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonHistoryStatusInit.Name = "ButtonHistoryStatusInit"
        Me.ButtonHistoryStatusInit.Size = New System.Drawing.Size(24, 24)
        Me.ButtonHistoryStatusInit.TabIndex = 43
        Me.ToolTipLanguage.SetToolTip(Me.ButtonHistoryStatusInit, "Initialisation avec les Statuts par défaut...")
        Me.ButtonHistoryStatusInit.UseVisualStyleBackColor = True
        '
        'ListViewHistoryStatus
        '
        Me.ListViewHistoryStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewHistoryStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewHistoryStatus.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListViewHistoryStatus.FullRowSelect = True
        Me.ListViewHistoryStatus.GridLines = True
        Me.ListViewHistoryStatus.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewHistoryStatus.HideSelection = False
        Me.ListViewHistoryStatus.LabelEdit = True
        Me.ListViewHistoryStatus.Location = New System.Drawing.Point(298, 227)
        Me.ListViewHistoryStatus.MultiSelect = False
        Me.ListViewHistoryStatus.Name = "ListViewHistoryStatus"
        Me.ListViewHistoryStatus.ShowGroups = False
        Me.ListViewHistoryStatus.Size = New System.Drawing.Size(190, 143)
        Me.ListViewHistoryStatus.TabIndex = 42
        Me.ListViewHistoryStatus.UseCompatibleStateImageBehavior = False
        Me.ListViewHistoryStatus.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Valeur"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Original"
        Me.ColumnHeader2.Width = 80
        '
        'LabelHistoryStatus
        '
        Me.LabelHistoryStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHistoryStatus.AutoEllipsis = True
        Me.LabelHistoryStatus.Image = My.Resources.Resources.Historic
        Me.LabelHistoryStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelHistoryStatus.Location = New System.Drawing.Point(12, 227)
        Me.LabelHistoryStatus.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelHistoryStatus.Name = "LabelHistoryStatus"
        Me.LabelHistoryStatus.Size = New System.Drawing.Size(281, 51)
        Me.LabelHistoryStatus.TabIndex = 41
        Me.LabelHistoryStatus.Text = "Liste des Statuts sur Historique. Editez vos correspondances pour la base courante"
        Me.LabelHistoryStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelProductCategory
        '
        Me.LabelProductCategory.AutoEllipsis = True
        Me.LabelProductCategory.Image = My.Resources.Resources.Component
        Me.LabelProductCategory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelProductCategory.Location = New System.Drawing.Point(5, 185)
        Me.LabelProductCategory.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelProductCategory.Name = "LabelProductCategory"
        Me.LabelProductCategory.Size = New System.Drawing.Size(157, 18)
        Me.LabelProductCategory.TabIndex = 40
        Me.LabelProductCategory.Text = "Produit et Service"
        Me.LabelProductCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextProductCategory
        '
        Me.TextProductCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextProductCategory.Location = New System.Drawing.Point(167, 183)
        Me.TextProductCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.TextProductCategory.Name = "TextProductCategory"
        Me.TextProductCategory.ReadOnly = True
        Me.TextProductCategory.Size = New System.Drawing.Size(321, 20)
        Me.TextProductCategory.TabIndex = 37
        Me.TextProductCategory.Visible = False
        '
        'ButtonLinkProductCategory
        '
        Me.ButtonLinkProductCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLinkProductCategory.FlatAppearance.BorderSize = 0
        Me.ButtonLinkProductCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonLinkProductCategory.Image = My.Resources.Resources.CategoryLink
        Me.ButtonLinkProductCategory.Location = New System.Drawing.Point(522, 181)
        Me.ButtonLinkProductCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonLinkProductCategory.Name = "ButtonLinkProductCategory"
        Me.ButtonLinkProductCategory.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLinkProductCategory.TabIndex = 39
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLinkProductCategory, "Ajout des Catégories par défaut")
        Me.ButtonLinkProductCategory.UseVisualStyleBackColor = True
        Me.ButtonLinkProductCategory.Visible = False
        '
        'ButtonUpdateProductCategory
        '
        Me.ButtonUpdateProductCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdateProductCategory.FlatAppearance.BorderSize = 0
        Me.ButtonUpdateProductCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonUpdateProductCategory.Image = My.Resources.Resources.CategoryEdit
        Me.ButtonUpdateProductCategory.Location = New System.Drawing.Point(494, 181)
        Me.ButtonUpdateProductCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonUpdateProductCategory.Name = "ButtonUpdateProductCategory"
        Me.ButtonUpdateProductCategory.Size = New System.Drawing.Size(24, 24)
        Me.ButtonUpdateProductCategory.TabIndex = 38
        Me.ToolTipLanguage.SetToolTip(Me.ButtonUpdateProductCategory, "Edition de la liste des Catégories")
        Me.ButtonUpdateProductCategory.UseVisualStyleBackColor = True
        Me.ButtonUpdateProductCategory.Visible = False
        '
        'ButtonHelpCategory
        '
        Me.ButtonHelpCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonHelpCategory.Image = My.Resources.Resources.Help
        Me.ButtonHelpCategory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHelpCategory.Location = New System.Drawing.Point(8, 362)
        Me.ButtonHelpCategory.Name = "ButtonHelpCategory"
        Me.ButtonHelpCategory.Size = New System.Drawing.Size(90, 30)
        Me.ButtonHelpCategory.TabIndex = 36
        Me.ButtonHelpCategory.Tag = "http://www.galrizo-software.example/ContactManager/category.html"
        Me.ButtonHelpCategory.Text = "Catégorie"
        Me.ButtonHelpCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonHelpCategory, "Affiche l'aide dédiée à la gestion des Catégories")
        '
        'CheckAddCategory
        '
        Me.CheckAddCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckAddCategory.AutoEllipsis = True
        Me.CheckAddCategory.Checked = True
        Me.CheckAddCategory.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAddCategory.Location = New System.Drawing.Point(167, 47)
        Me.CheckAddCategory.Name = "CheckAddCategory"
        Me.CheckAddCategory.Size = New System.Drawing.Size(378, 23)
        Me.CheckAddCategory.TabIndex = 35
        Me.CheckAddCategory.Text = "Autoriser l'ajout de Catégories depuis les écrans d'édition des données"
        Me.ToolTipLanguage.SetToolTip(Me.CheckAddCategory, "Si non activé, seules les catégories sélectoinnées ici seront autorisées")
        Me.CheckAddCategory.UseVisualStyleBackColor = True
        '
        'TextInvoiceCategory
        '
        Me.TextInvoiceCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextInvoiceCategory.Location = New System.Drawing.Point(167, 148)
        Me.TextInvoiceCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.TextInvoiceCategory.Name = "TextInvoiceCategory"
        Me.TextInvoiceCategory.ReadOnly = True
        Me.TextInvoiceCategory.Size = New System.Drawing.Size(321, 20)
        Me.TextInvoiceCategory.TabIndex = 30
        Me.TextInvoiceCategory.Visible = False
        '
        'TextCompanyCategory
        '
        Me.TextCompanyCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextCompanyCategory.Location = New System.Drawing.Point(167, 113)
        Me.TextCompanyCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.TextCompanyCategory.Name = "TextCompanyCategory"
        Me.TextCompanyCategory.ReadOnly = True
        Me.TextCompanyCategory.Size = New System.Drawing.Size(321, 20)
        Me.TextCompanyCategory.TabIndex = 27
        '
        'TextContactCategory
        '
        Me.TextContactCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextContactCategory.Location = New System.Drawing.Point(167, 79)
        Me.TextContactCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.TextContactCategory.Name = "TextContactCategory"
        Me.TextContactCategory.ReadOnly = True
        Me.TextContactCategory.Size = New System.Drawing.Size(321, 20)
        Me.TextContactCategory.TabIndex = 25
        '
        'LabelCategory
        '
        Me.LabelCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCategory.AutoEllipsis = True
        Me.LabelCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCategory.Location = New System.Drawing.Point(9, 15)
        Me.LabelCategory.Name = "LabelCategory"
        Me.LabelCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelCategory.Size = New System.Drawing.Size(536, 17)
        Me.LabelCategory.TabIndex = 20
        Me.LabelCategory.Text = "Désignation des Catégories pour l'affichage des données"
        Me.LabelCategory.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonLinkInvoiceCategory
        '
        Me.ButtonLinkInvoiceCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLinkInvoiceCategory.FlatAppearance.BorderSize = 0
        Me.ButtonLinkInvoiceCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonLinkInvoiceCategory.Image = My.Resources.Resources.CategoryLink
        Me.ButtonLinkInvoiceCategory.Location = New System.Drawing.Point(522, 146)
        Me.ButtonLinkInvoiceCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonLinkInvoiceCategory.Name = "ButtonLinkInvoiceCategory"
        Me.ButtonLinkInvoiceCategory.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLinkInvoiceCategory.TabIndex = 34
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLinkInvoiceCategory, "Ajout des Catégories par défaut")
        Me.ButtonLinkInvoiceCategory.UseVisualStyleBackColor = True
        Me.ButtonLinkInvoiceCategory.Visible = False
        '
        'ButtonLinkCompanyCategory
        '
        Me.ButtonLinkCompanyCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLinkCompanyCategory.FlatAppearance.BorderSize = 0
        Me.ButtonLinkCompanyCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonLinkCompanyCategory.Image = My.Resources.Resources.CategoryLink
        Me.ButtonLinkCompanyCategory.Location = New System.Drawing.Point(522, 111)
        Me.ButtonLinkCompanyCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonLinkCompanyCategory.Name = "ButtonLinkCompanyCategory"
        Me.ButtonLinkCompanyCategory.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLinkCompanyCategory.TabIndex = 33
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLinkCompanyCategory, "Ajout des Catégories par défaut")
        Me.ButtonLinkCompanyCategory.UseVisualStyleBackColor = True
        '
        'ButtonLinkContactCategory
        '
        Me.ButtonLinkContactCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLinkContactCategory.FlatAppearance.BorderSize = 0
        Me.ButtonLinkContactCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonLinkContactCategory.Image = My.Resources.Resources.CategoryLink
        Me.ButtonLinkContactCategory.Location = New System.Drawing.Point(522, 77)
        Me.ButtonLinkContactCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonLinkContactCategory.Name = "ButtonLinkContactCategory"
        Me.ButtonLinkContactCategory.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLinkContactCategory.TabIndex = 32
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLinkContactCategory, "Ajout des Catégories par défaut")
        Me.ButtonLinkContactCategory.UseVisualStyleBackColor = True
        '
        'ButtonUpdateInvoiceCategory
        '
        Me.ButtonUpdateInvoiceCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdateInvoiceCategory.FlatAppearance.BorderSize = 0
        Me.ButtonUpdateInvoiceCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonUpdateInvoiceCategory.Image = My.Resources.Resources.CategoryEdit
        Me.ButtonUpdateInvoiceCategory.Location = New System.Drawing.Point(494, 146)
        Me.ButtonUpdateInvoiceCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonUpdateInvoiceCategory.Name = "ButtonUpdateInvoiceCategory"
        Me.ButtonUpdateInvoiceCategory.Size = New System.Drawing.Size(24, 24)
        Me.ButtonUpdateInvoiceCategory.TabIndex = 31
        Me.ToolTipLanguage.SetToolTip(Me.ButtonUpdateInvoiceCategory, "Edition de la liste des Catégories")
        Me.ButtonUpdateInvoiceCategory.UseVisualStyleBackColor = True
        Me.ButtonUpdateInvoiceCategory.Visible = False
        '
        'LabelInvoiceCategory
        '
        Me.LabelInvoiceCategory.AutoEllipsis = True
        Me.LabelInvoiceCategory.Image = CType(resources.GetObject("LabelInvoiceCategory.Image"), System.Drawing.Image)
        Me.LabelInvoiceCategory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelInvoiceCategory.Location = New System.Drawing.Point(5, 149)
        Me.LabelInvoiceCategory.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelInvoiceCategory.Name = "LabelInvoiceCategory"
        Me.LabelInvoiceCategory.Size = New System.Drawing.Size(157, 18)
        Me.LabelInvoiceCategory.TabIndex = 29
        Me.LabelInvoiceCategory.Text = "Facturation"
        Me.LabelInvoiceCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelInvoiceCategory.Visible = False
        '
        'ButtonUpdateCompanyCategory
        '
        Me.ButtonUpdateCompanyCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdateCompanyCategory.FlatAppearance.BorderSize = 0
        Me.ButtonUpdateCompanyCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonUpdateCompanyCategory.Image = My.Resources.Resources.CategoryEdit
        Me.ButtonUpdateCompanyCategory.Location = New System.Drawing.Point(494, 111)
        Me.ButtonUpdateCompanyCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonUpdateCompanyCategory.Name = "ButtonUpdateCompanyCategory"
        Me.ButtonUpdateCompanyCategory.Size = New System.Drawing.Size(24, 24)
        Me.ButtonUpdateCompanyCategory.TabIndex = 28
        Me.ToolTipLanguage.SetToolTip(Me.ButtonUpdateCompanyCategory, "Edition de la liste des Catégories")
        Me.ButtonUpdateCompanyCategory.UseVisualStyleBackColor = True
        '
        'LabelCompanyCategory
        '
        Me.LabelCompanyCategory.AutoEllipsis = True
        Me.LabelCompanyCategory.Image = My.Resources.Resources.Companyx16
        Me.LabelCompanyCategory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCompanyCategory.Location = New System.Drawing.Point(5, 114)
        Me.LabelCompanyCategory.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelCompanyCategory.Name = "LabelCompanyCategory"
        Me.LabelCompanyCategory.Size = New System.Drawing.Size(157, 18)
        Me.LabelCompanyCategory.TabIndex = 26
        Me.LabelCompanyCategory.Text = "Société"
        Me.LabelCompanyCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonUpdateContactCategory
        '
        Me.ButtonUpdateContactCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdateContactCategory.FlatAppearance.BorderSize = 0
        Me.ButtonUpdateContactCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonUpdateContactCategory.Image = My.Resources.Resources.CategoryEdit
        Me.ButtonUpdateContactCategory.Location = New System.Drawing.Point(494, 77)
        Me.ButtonUpdateContactCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonUpdateContactCategory.Name = "ButtonUpdateContactCategory"
        Me.ButtonUpdateContactCategory.Size = New System.Drawing.Size(24, 24)
        Me.ButtonUpdateContactCategory.TabIndex = 24
        Me.ToolTipLanguage.SetToolTip(Me.ButtonUpdateContactCategory, "Edition de la liste des Catégories")
        Me.ButtonUpdateContactCategory.UseVisualStyleBackColor = True
        '
        'LabelContactCategory
        '
        Me.LabelContactCategory.AutoEllipsis = True
        Me.LabelContactCategory.Image = CType(resources.GetObject("LabelContactCategory.Image"), System.Drawing.Image)
        Me.LabelContactCategory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelContactCategory.Location = New System.Drawing.Point(5, 80)
        Me.LabelContactCategory.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelContactCategory.Name = "LabelContactCategory"
        Me.LabelContactCategory.Size = New System.Drawing.Size(157, 18)
        Me.LabelContactCategory.TabIndex = 11
        Me.LabelContactCategory.Text = "Contact"
        Me.LabelContactCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ImageListTabPage
        '
        Me.ImageListTabPage.ImageStream = CType(resources.GetObject("ImageListTabPage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListTabPage.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListTabPage.Images.SetKeyName(0, "Info")
        Me.ImageListTabPage.Images.SetKeyName(1, "Database")
        Me.ImageListTabPage.Images.SetKeyName(2, "Table")
        Me.ImageListTabPage.Images.SetKeyName(3, "Category")
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHelp.Image = My.Resources.Resources.Help
        Me.ButtonHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHelp.Location = New System.Drawing.Point(6, 434)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(90, 30)
        Me.ButtonHelp.TabIndex = 14
        Me.ButtonHelp.Text = "Aide"
        Me.ButtonHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonHelp, "Affiche l'aide dédiée à cet écran")
        Me.ButtonHelp.Visible = False
        '
        'TableLayoutCommand
        '
        Me.TableLayoutCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutCommand.ColumnCount = 2
        Me.TableLayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.Controls.Add(Me.ButtonOK, 0, 0)
        Me.TableLayoutCommand.Controls.Add(Me.ButtonCancel, 1, 0)
        Me.TableLayoutCommand.Location = New System.Drawing.Point(359, 429)
        Me.TableLayoutCommand.Name = "TableLayoutCommand"
        Me.TableLayoutCommand.RowCount = 1
        Me.TableLayoutCommand.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.Size = New System.Drawing.Size(200, 40)
        Me.TableLayoutCommand.TabIndex = 4
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonOK.AutoSize = True
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOK.Image = My.Resources.Resources.Yes
        Me.ButtonOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOK.Location = New System.Drawing.Point(5, 5)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(90, 30)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "Valider"
        Me.ButtonOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonCancel.AutoSize = True
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancel.Image = My.Resources.Resources.Cancel
        Me.ButtonCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCancel.Location = New System.Drawing.Point(105, 5)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(90, 30)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "Fermer"
        Me.ButtonCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AddressBookProperties
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(561, 471)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.TableLayoutCommand)
        Me.Controls.Add(Me.TabProperty)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddressBookProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Propriétés Contact Manager"
        Me.PanelInformation.ResumeLayout(False)
        Me.PanelInformation.PerformLayout()
        Me.ToolBarBackup.ResumeLayout(False)
        Me.ToolBarBackup.PerformLayout()
        Me.TabProperty.ResumeLayout(False)
        Me.TabPageInformation.ResumeLayout(False)
        Me.TabPageDatabase.ResumeLayout(False)
        Me.TabPageDatabase.PerformLayout()
        Me.TabPageXsl.ResumeLayout(False)
        Me.PanelXslDir.ResumeLayout(False)
        Me.PanelXslFile.ResumeLayout(False)
        Me.TabPageCategory.ResumeLayout(False)
        Me.TabPageCategory.PerformLayout()
        Me.TableLayoutCommand.ResumeLayout(False)
        Me.TableLayoutCommand.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
