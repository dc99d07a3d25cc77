Imports myCustomer
Namespace Global.talvaVo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContactServerAdmin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContactServerAdmin))
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.TableLayoutCommand = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.LabelDirectoryData = New System.Windows.Forms.TextBox()
        Me.ButtonSelectFolder = New System.Windows.Forms.Button()
        Me.PasswordValueVerif = New System.Windows.Forms.TextBox()
        Me.PasswordValue = New System.Windows.Forms.TextBox()
        Me.LabelPaswordValue = New System.Windows.Forms.Label()
        Me.DataGridDbList = New System.Windows.Forms.DataGridView()
        Me.DbName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DbActiv = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DbContactCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DbCompanyCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DbProductCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DbInvoiceCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelLanguageGUI = New System.Windows.Forms.Label()
        Me.ListLanguage = New System.Windows.Forms.ComboBox()
        Me.ButtonOpenLabelDatabase = New System.Windows.Forms.Button()
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonOpenTraceView = New System.Windows.Forms.Button()
        Me.BackupFolderText = New System.Windows.Forms.TextBox()
        Me.ButtonBackupFolder = New System.Windows.Forms.Button()
        Me.ButtonConfHTTP = New System.Windows.Forms.Button()
        Me.TabDBserverManagement = New System.Windows.Forms.TabControl()
        Me.TabMainManagement = New System.Windows.Forms.TabPage()
        Me.TabOptions = New System.Windows.Forms.TabControl()
        Me.TabOptionAccess = New System.Windows.Forms.TabPage()
        Me.GroupNetwork = New System.Windows.Forms.GroupBox()
        Me.GroupLog = New System.Windows.Forms.GroupBox()
        Me.CheckSetTraceActivate = New System.Windows.Forms.CheckBox()
        Me.TabOptionDisplay = New System.Windows.Forms.TabPage()
        Me.TabBackup = New System.Windows.Forms.TabPage()
        Me.CheckSetBackup = New System.Windows.Forms.CheckBox()
        Me.DatabaseBackupFolderLabel = New System.Windows.Forms.Label()
        Me.CheckAutoBackupMonth = New System.Windows.Forms.CheckBox()
        Me.OptionAutoBackupValue = New System.Windows.Forms.Label()
        Me.CheckAutoBackup = New System.Windows.Forms.CheckBox()
        Me.OptionNumberAutoBackup = New System.Windows.Forms.TrackBar()
        Me.TabDbList = New System.Windows.Forms.TabPage()
        Me.ToolBarDb = New System.Windows.Forms.ToolStrip()
        Me.ButtonDbAdd = New System.Windows.Forms.ToolStripButton()
        Me.ButtonDbDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolDbSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonDbProperties = New System.Windows.Forms.ToolStripButton()
        Me.ToolDbSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolDbRefreshList = New System.Windows.Forms.ToolStripButton()
        Me.GroupSecureAccess = New System.Windows.Forms.GroupBox()
        Me.GroupDatabaseRoot = New System.Windows.Forms.GroupBox()
        Me.TableLayoutCommand.SuspendLayout()
        CType(Me.DataGridDbList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusInfobar.SuspendLayout()
        Me.TabDBserverManagement.SuspendLayout()
        Me.TabMainManagement.SuspendLayout()
        Me.TabOptions.SuspendLayout()
        Me.TabOptionAccess.SuspendLayout()
        Me.GroupNetwork.SuspendLayout()
        Me.GroupLog.SuspendLayout()
        Me.TabOptionDisplay.SuspendLayout()
        Me.TabBackup.SuspendLayout()
        CType(Me.OptionNumberAutoBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDbList.SuspendLayout()
        Me.ToolBarDb.SuspendLayout()
        Me.GroupSecureAccess.SuspendLayout()
        Me.GroupDatabaseRoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHelp.Image = Global.myCustomer.My.Resources.Resources.IcoHelp
        Me.ButtonHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHelp.Location = New System.Drawing.Point(11, 377)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(90, 30)
        Me.ButtonHelp.TabIndex = 16
        Me.ButtonHelp.Text = "Aide"
        Me.ButtonHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.TableLayoutCommand.Location = New System.Drawing.Point(387, 372)
        Me.TableLayoutCommand.Name = "TableLayoutCommand"
        Me.TableLayoutCommand.RowCount = 1
        Me.TableLayoutCommand.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.Size = New System.Drawing.Size(200, 40)
        Me.TableLayoutCommand.TabIndex = 15
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonOK.AutoSize = True
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOK.Image = Global.myCustomer.My.Resources.Resources.Yes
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
        Me.ButtonCancel.Image = Global.myCustomer.My.Resources.Resources.Cancel
        Me.ButtonCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCancel.Location = New System.Drawing.Point(105, 5)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(90, 30)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "Fermer"
        Me.ButtonCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelDirectoryData
        '
        Me.LabelDirectoryData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDirectoryData.Location = New System.Drawing.Point(8, 28)
        Me.LabelDirectoryData.Margin = New System.Windows.Forms.Padding(2)
        Me.LabelDirectoryData.Name = "LabelDirectoryData"
        Me.LabelDirectoryData.ReadOnly = True
        Me.LabelDirectoryData.Size = New System.Drawing.Size(501, 20)
        Me.LabelDirectoryData.TabIndex = 22
        Me.LabelDirectoryData.Text = "C:\ContactManagerServer"
        '
        'ButtonSelectFolder
        '
        Me.ButtonSelectFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectFolder.FlatAppearance.BorderSize = 0
        Me.ButtonSelectFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectFolder.Image = Global.myCustomer.My.Resources.Resources.folder
        Me.ButtonSelectFolder.Location = New System.Drawing.Point(513, 24)
        Me.ButtonSelectFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectFolder.Name = "ButtonSelectFolder"
        Me.ButtonSelectFolder.Size = New System.Drawing.Size(30, 24)
        Me.ButtonSelectFolder.TabIndex = 21
        Me.ButtonSelectFolder.UseVisualStyleBackColor = True
        '
        'PasswordValueVerif
        '
        Me.PasswordValueVerif.Enabled = False
        Me.PasswordValueVerif.Location = New System.Drawing.Point(242, 40)
        Me.PasswordValueVerif.Name = "PasswordValueVerif"
        Me.PasswordValueVerif.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordValueVerif.Size = New System.Drawing.Size(179, 20)
        Me.PasswordValueVerif.TabIndex = 23
        '
        'PasswordValue
        '
        Me.PasswordValue.Enabled = False
        Me.PasswordValue.Location = New System.Drawing.Point(57, 40)
        Me.PasswordValue.Name = "PasswordValue"
        Me.PasswordValue.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordValue.Size = New System.Drawing.Size(179, 20)
        Me.PasswordValue.TabIndex = 24
        '
        'LabelPaswordValue
        '
        Me.LabelPaswordValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelPaswordValue.AutoEllipsis = True
        Me.LabelPaswordValue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelPaswordValue.Location = New System.Drawing.Point(10, 18)
        Me.LabelPaswordValue.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelPaswordValue.Name = "LabelPaswordValue"
        Me.LabelPaswordValue.Size = New System.Drawing.Size(529, 19)
        Me.LabelPaswordValue.TabIndex = 25
        Me.LabelPaswordValue.Text = "Mot de Passe d'accès pour l'administrateur du serveur"
        Me.LabelPaswordValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGridDbList
        '
        Me.DataGridDbList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridDbList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DbName, Me.DbActiv, Me.DbContactCount, Me.DbCompanyCount, Me.DbProductCount, Me.DbInvoiceCount})
        Me.DataGridDbList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridDbList.Location = New System.Drawing.Point(3, 28)
        Me.DataGridDbList.Name = "DataGridDbList"
        Me.DataGridDbList.Size = New System.Drawing.Size(562, 315)
        Me.DataGridDbList.TabIndex = 27
        '
        'DbName
        '
        Me.DbName.Frozen = True
        Me.DbName.HeaderText = "Nom Base"
        Me.DbName.Name = "DbName"
        '
        'DbActiv
        '
        Me.DbActiv.HeaderText = "Activée"
        Me.DbActiv.Name = "DbActiv"
        Me.DbActiv.ReadOnly = True
        Me.DbActiv.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DbActiv.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DbActiv.Width = 60
        '
        'DbContactCount
        '
        Me.DbContactCount.HeaderText = "#Contact"
        Me.DbContactCount.Name = "DbContactCount"
        Me.DbContactCount.Width = 80
        '
        'DbCompanyCount
        '
        Me.DbCompanyCount.HeaderText = "#Société"
        Me.DbCompanyCount.Name = "DbCompanyCount"
        Me.DbCompanyCount.Width = 80
        '
        'DbProductCount
        '
        Me.DbProductCount.HeaderText = "#Produit"
        Me.DbProductCount.Name = "DbProductCount"
        Me.DbProductCount.Width = 80
        '
        'DbInvoiceCount
        '
        Me.DbInvoiceCount.HeaderText = "#Facture"
        Me.DbInvoiceCount.Name = "DbInvoiceCount"
        Me.DbInvoiceCount.Width = 80
        '
        'LabelLanguageGUI
        '
        Me.LabelLanguageGUI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelLanguageGUI.AutoEllipsis = True
        Me.LabelLanguageGUI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelLanguageGUI.Location = New System.Drawing.Point(5, 230)
        Me.LabelLanguageGUI.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelLanguageGUI.Name = "LabelLanguageGUI"
        Me.LabelLanguageGUI.Size = New System.Drawing.Size(342, 21)
        Me.LabelLanguageGUI.TabIndex = 28
        Me.LabelLanguageGUI.Text = "Choix de la Langue pour l'Interface"
        Me.LabelLanguageGUI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ListLanguage
        '
        Me.ListLanguage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListLanguage.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.ListLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListLanguage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ListLanguage.FormattingEnabled = True
        Me.ListLanguage.Location = New System.Drawing.Point(352, 230)
        Me.ListLanguage.Name = "ListLanguage"
        Me.ListLanguage.Size = New System.Drawing.Size(184, 21)
        Me.ListLanguage.TabIndex = 29
        '
        'ButtonOpenLabelDatabase
        '
        Me.ButtonOpenLabelDatabase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOpenLabelDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOpenLabelDatabase.Location = New System.Drawing.Point(353, 257)
        Me.ButtonOpenLabelDatabase.Name = "ButtonOpenLabelDatabase"
        Me.ButtonOpenLabelDatabase.Size = New System.Drawing.Size(183, 26)
        Me.ButtonOpenLabelDatabase.TabIndex = 30
        Me.ButtonOpenLabelDatabase.Text = "Base des Labels et Messages..."
        Me.ButtonOpenLabelDatabase.UseVisualStyleBackColor = True
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Location = New System.Drawing.Point(0, 415)
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(599, 22)
        Me.StatusInfobar.SizingGrip = False
        Me.StatusInfobar.TabIndex = 44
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
        'StatusInfoLabel
        '
        Me.StatusInfoLabel.Name = "StatusInfoLabel"
        Me.StatusInfoLabel.Size = New System.Drawing.Size(91, 20)
        Me.StatusInfoLabel.Text = "                            "
        '
        'ButtonOpenTraceView
        '
        Me.ButtonOpenTraceView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOpenTraceView.Location = New System.Drawing.Point(8, 30)
        Me.ButtonOpenTraceView.Name = "ButtonOpenTraceView"
        Me.ButtonOpenTraceView.Size = New System.Drawing.Size(183, 26)
        Me.ButtonOpenTraceView.TabIndex = 32
        Me.ButtonOpenTraceView.Text = "Activités du Logiciel..."
        Me.ToolTipLanguage.SetToolTip(Me.ButtonOpenTraceView, "Afficher l'ensembles des traces enregistrées d'activités du logiciel")
        Me.ButtonOpenTraceView.UseVisualStyleBackColor = True
        '
        'BackupFolderText
        '
        Me.BackupFolderText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackupFolderText.Location = New System.Drawing.Point(16, 268)
        Me.BackupFolderText.Name = "BackupFolderText"
        Me.BackupFolderText.ReadOnly = True
        Me.BackupFolderText.Size = New System.Drawing.Size(493, 20)
        Me.BackupFolderText.TabIndex = 41
        Me.ToolTipLanguage.SetToolTip(Me.BackupFolderText, "Répertoire utilisé pour les sauvegardes automatisées des données")
        '
        'ButtonBackupFolder
        '
        Me.ButtonBackupFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonBackupFolder.FlatAppearance.BorderSize = 0
        Me.ButtonBackupFolder.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonBackupFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonBackupFolder.Image = Global.myCustomer.My.Resources.Resources.folder
        Me.ButtonBackupFolder.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonBackupFolder.Location = New System.Drawing.Point(515, 266)
        Me.ButtonBackupFolder.Name = "ButtonBackupFolder"
        Me.ButtonBackupFolder.Size = New System.Drawing.Size(25, 22)
        Me.ButtonBackupFolder.TabIndex = 42
        Me.ToolTipLanguage.SetToolTip(Me.ButtonBackupFolder, "Sélection du répertoire de destination des sauvegardes")
        Me.ButtonBackupFolder.UseVisualStyleBackColor = True
        '
        'ButtonConfHTTP
        '
        Me.ButtonConfHTTP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonConfHTTP.Location = New System.Drawing.Point(8, 22)
        Me.ButtonConfHTTP.Name = "ButtonConfHTTP"
        Me.ButtonConfHTTP.Size = New System.Drawing.Size(183, 26)
        Me.ButtonConfHTTP.TabIndex = 33
        Me.ButtonConfHTTP.Text = "Port du Serveur HTTP..."
        Me.ToolTipLanguage.SetToolTip(Me.ButtonConfHTTP, "Configuration des paramètres du serveur Web d'échanges")
        Me.ButtonConfHTTP.UseVisualStyleBackColor = True
        '
        'TabDBserverManagement
        '
        Me.TabDBserverManagement.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabDBserverManagement.Controls.Add(Me.TabMainManagement)
        Me.TabDBserverManagement.Controls.Add(Me.TabDbList)
        Me.TabDBserverManagement.Location = New System.Drawing.Point(11, 12)
        Me.TabDBserverManagement.Name = "TabDBserverManagement"
        Me.TabDBserverManagement.SelectedIndex = 0
        Me.TabDBserverManagement.Size = New System.Drawing.Size(576, 354)
        Me.TabDBserverManagement.TabIndex = 45
        '
        'TabMainManagement
        '
        Me.TabMainManagement.Controls.Add(Me.TabOptions)
        Me.TabMainManagement.Location = New System.Drawing.Point(4, 22)
        Me.TabMainManagement.Name = "TabMainManagement"
        Me.TabMainManagement.Padding = New System.Windows.Forms.Padding(3)
        Me.TabMainManagement.Size = New System.Drawing.Size(568, 328)
        Me.TabMainManagement.TabIndex = 0
        Me.TabMainManagement.Text = "Gestion Globale sur Server"
        Me.TabMainManagement.UseVisualStyleBackColor = True
        '
        'TabOptions
        '
        Me.TabOptions.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabOptions.Controls.Add(Me.TabOptionAccess)
        Me.TabOptions.Controls.Add(Me.TabOptionDisplay)
        Me.TabOptions.Controls.Add(Me.TabBackup)
        Me.TabOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabOptions.Location = New System.Drawing.Point(3, 3)
        Me.TabOptions.Name = "TabOptions"
        Me.TabOptions.SelectedIndex = 0
        Me.TabOptions.Size = New System.Drawing.Size(562, 322)
        Me.TabOptions.TabIndex = 33
        '
        'TabOptionAccess
        '
        Me.TabOptionAccess.Controls.Add(Me.GroupSecureAccess)
        Me.TabOptionAccess.Controls.Add(Me.GroupNetwork)
        Me.TabOptionAccess.Controls.Add(Me.GroupLog)
        Me.TabOptionAccess.Controls.Add(Me.GroupDatabaseRoot)
        Me.TabOptionAccess.Location = New System.Drawing.Point(4, 25)
        Me.TabOptionAccess.Name = "TabOptionAccess"
        Me.TabOptionAccess.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOptionAccess.Size = New System.Drawing.Size(554, 293)
        Me.TabOptionAccess.TabIndex = 0
        Me.TabOptionAccess.Text = "Accès"
        Me.TabOptionAccess.UseVisualStyleBackColor = True
        '
        'GroupNetwork
        '
        Me.GroupNetwork.Controls.Add(Me.ButtonConfHTTP)
        Me.GroupNetwork.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupNetwork.Location = New System.Drawing.Point(3, 150)
        Me.GroupNetwork.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupNetwork.Name = "GroupNetwork"
        Me.GroupNetwork.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupNetwork.Size = New System.Drawing.Size(548, 70)
        Me.GroupNetwork.TabIndex = 35
        Me.GroupNetwork.TabStop = False
        Me.GroupNetwork.Text = " Réseau "
        '
        'GroupLog
        '
        Me.GroupLog.Controls.Add(Me.ButtonOpenTraceView)
        Me.GroupLog.Controls.Add(Me.CheckSetTraceActivate)
        Me.GroupLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupLog.Location = New System.Drawing.Point(3, 220)
        Me.GroupLog.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupLog.Name = "GroupLog"
        Me.GroupLog.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupLog.Size = New System.Drawing.Size(548, 70)
        Me.GroupLog.TabIndex = 36
        Me.GroupLog.TabStop = False
        Me.GroupLog.Text = " Trace / Log "
        '
        'CheckSetTraceActivate
        '
        Me.CheckSetTraceActivate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetTraceActivate.AutoEllipsis = True
        Me.CheckSetTraceActivate.Location = New System.Drawing.Point(227, 32)
        Me.CheckSetTraceActivate.Name = "CheckSetTraceActivate"
        Me.CheckSetTraceActivate.Size = New System.Drawing.Size(313, 28)
        Me.CheckSetTraceActivate.TabIndex = 31
        Me.CheckSetTraceActivate.Text = "Activer l'enregistrement des traces d'activités "
        Me.CheckSetTraceActivate.UseVisualStyleBackColor = True
        '
        'TabOptionDisplay
        '
        Me.TabOptionDisplay.Controls.Add(Me.LabelLanguageGUI)
        Me.TabOptionDisplay.Controls.Add(Me.ListLanguage)
        Me.TabOptionDisplay.Controls.Add(Me.ButtonOpenLabelDatabase)
        Me.TabOptionDisplay.Location = New System.Drawing.Point(4, 25)
        Me.TabOptionDisplay.Name = "TabOptionDisplay"
        Me.TabOptionDisplay.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOptionDisplay.Size = New System.Drawing.Size(554, 293)
        Me.TabOptionDisplay.TabIndex = 1
        Me.TabOptionDisplay.Text = "Affichage"
        Me.TabOptionDisplay.UseVisualStyleBackColor = True
        '
        'TabBackup
        '
        Me.TabBackup.BackColor = System.Drawing.Color.Transparent
        Me.TabBackup.Controls.Add(Me.CheckSetBackup)
        Me.TabBackup.Controls.Add(Me.DatabaseBackupFolderLabel)
        Me.TabBackup.Controls.Add(Me.BackupFolderText)
        Me.TabBackup.Controls.Add(Me.CheckAutoBackupMonth)
        Me.TabBackup.Controls.Add(Me.OptionAutoBackupValue)
        Me.TabBackup.Controls.Add(Me.CheckAutoBackup)
        Me.TabBackup.Controls.Add(Me.OptionNumberAutoBackup)
        Me.TabBackup.Controls.Add(Me.ButtonBackupFolder)
        Me.TabBackup.Location = New System.Drawing.Point(4, 25)
        Me.TabBackup.Name = "TabBackup"
        Me.TabBackup.Size = New System.Drawing.Size(554, 293)
        Me.TabBackup.TabIndex = 2
        Me.TabBackup.Text = "Sauvegarde"
        '
        'CheckSetBackup
        '
        Me.CheckSetBackup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSetBackup.AutoEllipsis = True
        Me.CheckSetBackup.Checked = True
        Me.CheckSetBackup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckSetBackup.Location = New System.Drawing.Point(15, 42)
        Me.CheckSetBackup.Name = "CheckSetBackup"
        Me.CheckSetBackup.Size = New System.Drawing.Size(525, 18)
        Me.CheckSetBackup.TabIndex = 35
        Me.CheckSetBackup.Text = "Faire une sauvegarde des fichiers globaux : Préférence et Base des Messages."
        Me.CheckSetBackup.UseVisualStyleBackColor = True
        '
        'DatabaseBackupFolderLabel
        '
        Me.DatabaseBackupFolderLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DatabaseBackupFolderLabel.AutoEllipsis = True
        Me.DatabaseBackupFolderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DatabaseBackupFolderLabel.Location = New System.Drawing.Point(13, 247)
        Me.DatabaseBackupFolderLabel.Name = "DatabaseBackupFolderLabel"
        Me.DatabaseBackupFolderLabel.Size = New System.Drawing.Size(430, 18)
        Me.DatabaseBackupFolderLabel.TabIndex = 40
        Me.DatabaseBackupFolderLabel.Text = "Dossier de destination des Sauvegardes :"
        Me.DatabaseBackupFolderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckAutoBackupMonth
        '
        Me.CheckAutoBackupMonth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckAutoBackupMonth.AutoEllipsis = True
        Me.CheckAutoBackupMonth.Checked = True
        Me.CheckAutoBackupMonth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAutoBackupMonth.Location = New System.Drawing.Point(15, 72)
        Me.CheckAutoBackupMonth.Name = "CheckAutoBackupMonth"
        Me.CheckAutoBackupMonth.Size = New System.Drawing.Size(525, 18)
        Me.CheckAutoBackupMonth.TabIndex = 39
        Me.CheckAutoBackupMonth.Text = "Sauvegarde automatique Mensuelle de chaque Base Contact Manager."
        Me.CheckAutoBackupMonth.UseVisualStyleBackColor = True
        '
        'OptionAutoBackupValue
        '
        Me.OptionAutoBackupValue.AutoSize = True
        Me.OptionAutoBackupValue.Location = New System.Drawing.Point(327, 124)
        Me.OptionAutoBackupValue.Name = "OptionAutoBackupValue"
        Me.OptionAutoBackupValue.Size = New System.Drawing.Size(13, 13)
        Me.OptionAutoBackupValue.TabIndex = 38
        Me.OptionAutoBackupValue.Text = "6"
        '
        'CheckAutoBackup
        '
        Me.CheckAutoBackup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckAutoBackup.AutoEllipsis = True
        Me.CheckAutoBackup.Checked = True
        Me.CheckAutoBackup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAutoBackup.Location = New System.Drawing.Point(15, 102)
        Me.CheckAutoBackup.Name = "CheckAutoBackup"
        Me.CheckAutoBackup.Size = New System.Drawing.Size(525, 18)
        Me.CheckAutoBackup.TabIndex = 36
        Me.CheckAutoBackup.Text = "Sauvegarde automatique de chaque Base suivant une rotation :"
        Me.CheckAutoBackup.UseVisualStyleBackColor = True
        '
        'OptionNumberAutoBackup
        '
        Me.OptionNumberAutoBackup.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OptionNumberAutoBackup.Location = New System.Drawing.Point(111, 124)
        Me.OptionNumberAutoBackup.Name = "OptionNumberAutoBackup"
        Me.OptionNumberAutoBackup.Size = New System.Drawing.Size(210, 45)
        Me.OptionNumberAutoBackup.TabIndex = 37
        Me.OptionNumberAutoBackup.Value = 6
        '
        'TabDbList
        '
        Me.TabDbList.Controls.Add(Me.DataGridDbList)
        Me.TabDbList.Controls.Add(Me.ToolBarDb)
        Me.TabDbList.Location = New System.Drawing.Point(4, 22)
        Me.TabDbList.Name = "TabDbList"
        Me.TabDbList.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDbList.Size = New System.Drawing.Size(568, 346)
        Me.TabDbList.TabIndex = 1
        Me.TabDbList.Text = "Bases de Contact Manager"
        Me.TabDbList.UseVisualStyleBackColor = True
        '
        'ToolBarDb
        '
        Me.ToolBarDb.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarDb.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonDbAdd, Me.ButtonDbDelete, Me.ToolDbSeparator1, Me.ButtonDbProperties, Me.ToolDbSeparator2, Me.ToolDbRefreshList})
        Me.ToolBarDb.Location = New System.Drawing.Point(3, 3)
        Me.ToolBarDb.Name = "ToolBarDb"
        Me.ToolBarDb.Size = New System.Drawing.Size(562, 25)
        Me.ToolBarDb.TabIndex = 28
        Me.ToolBarDb.Text = "ToolStrip1"
        '
        'ButtonDbAdd
        '
        Me.ButtonDbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDbAdd.Image = CType(resources.GetObject("ButtonDbAdd.Image"), System.Drawing.Image)
        Me.ButtonDbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDbAdd.Name = "ButtonDbAdd"
        Me.ButtonDbAdd.Size = New System.Drawing.Size(23, 22)
        Me.ButtonDbAdd.ToolTipText = "Ajouter une Base"
        '
        'ButtonDbDelete
        '
        Me.ButtonDbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDbDelete.Image = CType(resources.GetObject("ButtonDbDelete.Image"), System.Drawing.Image)
        Me.ButtonDbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDbDelete.Name = "ButtonDbDelete"
        Me.ButtonDbDelete.Size = New System.Drawing.Size(23, 22)
        Me.ButtonDbDelete.ToolTipText = "Spprimer la Base"
        '
        'ToolDbSeparator1
        '
        Me.ToolDbSeparator1.Name = "ToolDbSeparator1"
        Me.ToolDbSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonDbProperties
        '
        Me.ButtonDbProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDbProperties.Image = CType(resources.GetObject("ButtonDbProperties.Image"), System.Drawing.Image)
        Me.ButtonDbProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDbProperties.Name = "ButtonDbProperties"
        Me.ButtonDbProperties.Size = New System.Drawing.Size(23, 22)
        Me.ButtonDbProperties.ToolTipText = "Afficher les Propriétés de la Base"
        '
        'ToolDbSeparator2
        '
        Me.ToolDbSeparator2.Name = "ToolDbSeparator2"
        Me.ToolDbSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolDbRefreshList
        '
        Me.ToolDbRefreshList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolDbRefreshList.Image = CType(resources.GetObject("ToolDbRefreshList.Image"), System.Drawing.Image)
        Me.ToolDbRefreshList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolDbRefreshList.Name = "ToolDbRefreshList"
        Me.ToolDbRefreshList.Size = New System.Drawing.Size(23, 22)
        Me.ToolDbRefreshList.Text = "ToolStripButton1"
        '
        'GroupSecureAccess
        '
        Me.GroupSecureAccess.Controls.Add(Me.LabelPaswordValue)
        Me.GroupSecureAccess.Controls.Add(Me.PasswordValue)
        Me.GroupSecureAccess.Controls.Add(Me.PasswordValueVerif)
        Me.GroupSecureAccess.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupSecureAccess.Location = New System.Drawing.Point(3, 73)
        Me.GroupSecureAccess.Margin = New System.Windows.Forms.Padding(5)
        Me.GroupSecureAccess.Name = "GroupSecureAccess"
        Me.GroupSecureAccess.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupSecureAccess.Size = New System.Drawing.Size(548, 70)
        Me.GroupSecureAccess.TabIndex = 37
        Me.GroupSecureAccess.TabStop = False
        Me.GroupSecureAccess.Text = " Administration "
        '
        'GroupDatabaseRoot
        '
        Me.GroupDatabaseRoot.Controls.Add(Me.ButtonSelectFolder)
        Me.GroupDatabaseRoot.Controls.Add(Me.LabelDirectoryData)
        Me.GroupDatabaseRoot.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupDatabaseRoot.Location = New System.Drawing.Point(3, 3)
        Me.GroupDatabaseRoot.Name = "GroupDatabaseRoot"
        Me.GroupDatabaseRoot.Size = New System.Drawing.Size(548, 70)
        Me.GroupDatabaseRoot.TabIndex = 38
        Me.GroupDatabaseRoot.TabStop = False
        Me.GroupDatabaseRoot.Text = " Dossier des Bases "
        '
        'ContactServerAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(599, 437)
        Me.Controls.Add(Me.TabDBserverManagement)
        Me.Controls.Add(Me.StatusInfobar)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.TableLayoutCommand)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(615, 475)
        Me.Name = "ContactServerAdmin"
        Me.Text = "Address Book Server"
        Me.TableLayoutCommand.ResumeLayout(False)
        Me.TableLayoutCommand.PerformLayout()
        CType(Me.DataGridDbList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusInfobar.ResumeLayout(False)
        Me.StatusInfobar.PerformLayout()
        Me.TabDBserverManagement.ResumeLayout(False)
        Me.TabMainManagement.ResumeLayout(False)
        Me.TabOptions.ResumeLayout(False)
        Me.TabOptionAccess.ResumeLayout(False)
        Me.GroupNetwork.ResumeLayout(False)
        Me.GroupLog.ResumeLayout(False)
        Me.TabOptionDisplay.ResumeLayout(False)
        Me.TabBackup.ResumeLayout(False)
        Me.TabBackup.PerformLayout()
        CType(Me.OptionNumberAutoBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDbList.ResumeLayout(False)
        Me.TabDbList.PerformLayout()
        Me.ToolBarDb.ResumeLayout(False)
        Me.ToolBarDb.PerformLayout()
        Me.GroupSecureAccess.ResumeLayout(False)
        Me.GroupSecureAccess.PerformLayout()
        Me.GroupDatabaseRoot.ResumeLayout(False)
        Me.GroupDatabaseRoot.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents TableLayoutCommand As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents LabelDirectoryData As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSelectFolder As System.Windows.Forms.Button
    Friend WithEvents PasswordValueVerif As System.Windows.Forms.TextBox
    Friend WithEvents PasswordValue As System.Windows.Forms.TextBox
    Friend WithEvents LabelPaswordValue As System.Windows.Forms.Label
    Friend WithEvents DataGridDbList As System.Windows.Forms.DataGridView
    Friend WithEvents LabelLanguageGUI As System.Windows.Forms.Label
    Friend WithEvents DbName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DbActiv As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DbContactCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DbCompanyCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DbProductCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DbInvoiceCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ListLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOpenLabelDatabase As System.Windows.Forms.Button
    Friend WithEvents StatusInfobar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusInfoErrorButton As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusInfoLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents TabDBserverManagement As System.Windows.Forms.TabControl
    Friend WithEvents TabMainManagement As System.Windows.Forms.TabPage
    Friend WithEvents TabDbList As System.Windows.Forms.TabPage
    Friend WithEvents ToolBarDb As System.Windows.Forms.ToolStrip
    Friend WithEvents ButtonDbAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonDbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolDbSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonDbProperties As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolDbSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolDbRefreshList As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonOpenTraceView As System.Windows.Forms.Button
    Friend WithEvents CheckSetTraceActivate As System.Windows.Forms.CheckBox
    Friend WithEvents TabOptions As System.Windows.Forms.TabControl
    Friend WithEvents TabOptionAccess As System.Windows.Forms.TabPage
    Friend WithEvents TabOptionDisplay As System.Windows.Forms.TabPage
    Friend WithEvents TabBackup As System.Windows.Forms.TabPage
    Friend WithEvents CheckSetBackup As System.Windows.Forms.CheckBox
    Friend WithEvents DatabaseBackupFolderLabel As System.Windows.Forms.Label
    Friend WithEvents BackupFolderText As System.Windows.Forms.TextBox
    Friend WithEvents CheckAutoBackupMonth As System.Windows.Forms.CheckBox
    Friend WithEvents OptionAutoBackupValue As System.Windows.Forms.Label
    Friend WithEvents CheckAutoBackup As System.Windows.Forms.CheckBox
    Friend WithEvents OptionNumberAutoBackup As System.Windows.Forms.TrackBar
    Friend WithEvents ButtonBackupFolder As System.Windows.Forms.Button
    Friend WithEvents ButtonConfHTTP As System.Windows.Forms.Button
    Friend WithEvents GroupNetwork As System.Windows.Forms.GroupBox
    Friend WithEvents GroupLog As System.Windows.Forms.GroupBox
    Friend WithEvents GroupSecureAccess As System.Windows.Forms.GroupBox
    Friend WithEvents GroupDatabaseRoot As System.Windows.Forms.GroupBox
End Class
End Namespace
