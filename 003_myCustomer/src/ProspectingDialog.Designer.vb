<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProspectingDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProspectingDialog))
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Dates", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("ListViewGroup", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("ListViewGroup", System.Windows.Forms.HorizontalAlignment.Left)
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CommandDialogZone = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.DateRecall = New System.Windows.Forms.DateTimePicker()
        Me.ButtonCategory = New System.Windows.Forms.Button()
        Me.ListProspectQuality = New System.Windows.Forms.ComboBox()
        Me.ButtonStatus = New System.Windows.Forms.Button()
        Me.ListProspectStatus = New System.Windows.Forms.ComboBox()
        Me.DateProject = New System.Windows.Forms.DateTimePicker()
        Me.TextAssociation = New System.Windows.Forms.TextBox()
        Me.ButtonAssociated = New System.Windows.Forms.Button()
        Me.ButtonStar4 = New System.Windows.Forms.Button()
        Me.ImageListStar = New System.Windows.Forms.ImageList(Me.components)
        Me.ButtonStar3 = New System.Windows.Forms.Button()
        Me.ButtonStar2 = New System.Windows.Forms.Button()
        Me.ButtonStar1 = New System.Windows.Forms.Button()
        Me.SetProspect = New System.Windows.Forms.ListView()
        Me.ColLabel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColData = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolProspect = New System.Windows.Forms.ToolStrip()
        Me.ToolProspectCompany = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolProspectCompanyNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectContact = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolProspectContactNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectMail = New System.Windows.Forms.ToolStripButton()
        Me.TabProspect = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.LabelRank = New System.Windows.Forms.Label()
        Me.LabelAssociation = New System.Windows.Forms.Label()
        Me.CheckProject = New System.Windows.Forms.CheckBox()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.LabelQuality = New System.Windows.Forms.Label()
        Me.LabelCampaign = New System.Windows.Forms.Label()
        Me.TextProspectCampaign = New System.Windows.Forms.TextBox()
        Me.ListProspectCategory = New System.Windows.Forms.ComboBox()
        Me.LabelCategory = New System.Windows.Forms.Label()
        Me.CheckRecall = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.LabelDate = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TextProspectNotes = New System.Windows.Forms.TextBox()
        Me.ToolBarNotes = New System.Windows.Forms.ToolStrip()
        Me.ToolNotesLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolNotesDate = New System.Windows.Forms.ToolStripButton()
        Me.ToolNotesFile = New System.Windows.Forms.ToolStripButton()
        Me.TabPageOther = New System.Windows.Forms.TabPage()
        Me.DataGridCustomPro = New System.Windows.Forms.DataGridView()
        Me.ToolBarCustomPro = New System.Windows.Forms.ToolStrip()
        Me.ToolCustomProLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolCustomProClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomProSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCustomProExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomProImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomProSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCustomProDefaultValue = New System.Windows.Forms.ToolStripButton()
        Me.ValueDateChange = New System.Windows.Forms.Label()
        Me.ValueDateCreate = New System.Windows.Forms.Label()
        Me.LabelDateCreateChange = New System.Windows.Forms.Label()
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ColCustomLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCustomInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CommandDialogZone.SuspendLayout()
        Me.ToolProspect.SuspendLayout()
        Me.TabProspect.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.ToolBarNotes.SuspendLayout()
        Me.TabPageOther.SuspendLayout()
        CType(Me.DataGridCustomPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBarCustomPro.SuspendLayout()
        Me.StatusInfobar.SuspendLayout()
        Me.SuspendLayout()
        '
        'CommandDialogZone
        '
        Me.CommandDialogZone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommandDialogZone.ColumnCount = 2
        Me.CommandDialogZone.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.CommandDialogZone.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.CommandDialogZone.Controls.Add(Me.OK_Button, 0, 0)
        Me.CommandDialogZone.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.CommandDialogZone.Location = New System.Drawing.Point(377, 341)
        Me.CommandDialogZone.Name = "CommandDialogZone"
        Me.CommandDialogZone.RowCount = 1
        Me.CommandDialogZone.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.CommandDialogZone.Size = New System.Drawing.Size(200, 40)
        Me.CommandDialogZone.TabIndex = 105
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Enabled = False
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Image = CType(resources.GetObject("OK_Button.Image"), System.Drawing.Image)
        Me.OK_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OK_Button.Location = New System.Drawing.Point(5, 5)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(90, 30)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Valider"
        Me.OK_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel_Button.Image = CType(resources.GetObject("Cancel_Button.Image"), System.Drawing.Image)
        Me.Cancel_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Cancel_Button.Location = New System.Drawing.Point(105, 5)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(90, 30)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annuler"
        Me.Cancel_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DateRecall
        '
        Me.DateRecall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateRecall.Enabled = False
        Me.DateRecall.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateRecall.Location = New System.Drawing.Point(132, 38)
        Me.DateRecall.Margin = New System.Windows.Forms.Padding(2)
        Me.DateRecall.Name = "DateRecall"
        Me.DateRecall.Size = New System.Drawing.Size(185, 19)
        Me.DateRecall.TabIndex = 161
        Me.ToolTipLanguage.SetToolTip(Me.DateRecall, "Date de rappel à programmer")
        '
        'ButtonCategory
        '
        Me.ButtonCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCategory.FlatAppearance.BorderSize = 0
        Me.ButtonCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCategory.Image = CType(resources.GetObject("ButtonCategory.Image"), System.Drawing.Image)
        Me.ButtonCategory.Location = New System.Drawing.Point(294, 101)
        Me.ButtonCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCategory.Name = "ButtonCategory"
        Me.ButtonCategory.Size = New System.Drawing.Size(22, 20)
        Me.ButtonCategory.TabIndex = 165
        Me.ToolTipLanguage.SetToolTip(Me.ButtonCategory, "Sélection des Catégories associées...")
        Me.ButtonCategory.UseVisualStyleBackColor = True
        '
        'ListProspectQuality
        '
        Me.ListProspectQuality.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListProspectQuality.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListProspectQuality.FormattingEnabled = True
        Me.ListProspectQuality.Items.AddRange(New Object() {"Excellente", "Bonne", "Indifférente", "Neutre", "Déception", "Mauvaise"})
        Me.ListProspectQuality.Location = New System.Drawing.Point(132, 174)
        Me.ListProspectQuality.Margin = New System.Windows.Forms.Padding(2)
        Me.ListProspectQuality.Name = "ListProspectQuality"
        Me.ListProspectQuality.Size = New System.Drawing.Size(185, 21)
        Me.ListProspectQuality.TabIndex = 169
        Me.ToolTipLanguage.SetToolTip(Me.ListProspectQuality, "Qualité de la relation lors de l'appel")
        '
        'ButtonStatus
        '
        Me.ButtonStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonStatus.FlatAppearance.BorderSize = 0
        Me.ButtonStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStatus.Image = CType(resources.GetObject("ButtonStatus.Image"), System.Drawing.Image)
        Me.ButtonStatus.Location = New System.Drawing.Point(294, 125)
        Me.ButtonStatus.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStatus.Name = "ButtonStatus"
        Me.ButtonStatus.Size = New System.Drawing.Size(22, 20)
        Me.ButtonStatus.TabIndex = 172
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStatus, "Sélection des Catégories associées...")
        Me.ButtonStatus.UseVisualStyleBackColor = True
        '
        'ListProspectStatus
        '
        Me.ListProspectStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListProspectStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListProspectStatus.FormattingEnabled = True
        Me.ListProspectStatus.Location = New System.Drawing.Point(132, 125)
        Me.ListProspectStatus.Margin = New System.Windows.Forms.Padding(2)
        Me.ListProspectStatus.Name = "ListProspectStatus"
        Me.ListProspectStatus.Size = New System.Drawing.Size(159, 21)
        Me.ListProspectStatus.TabIndex = 171
        Me.ToolTipLanguage.SetToolTip(Me.ListProspectStatus, "Liste des statuts qualifiants")
        '
        'DateProject
        '
        Me.DateProject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateProject.Enabled = False
        Me.DateProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateProject.Location = New System.Drawing.Point(132, 63)
        Me.DateProject.Margin = New System.Windows.Forms.Padding(2)
        Me.DateProject.Name = "DateProject"
        Me.DateProject.Size = New System.Drawing.Size(185, 19)
        Me.DateProject.TabIndex = 173
        Me.ToolTipLanguage.SetToolTip(Me.DateProject, "Date de projet planifié")
        '
        'TextAssociation
        '
        Me.TextAssociation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextAssociation.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextAssociation.Location = New System.Drawing.Point(132, 204)
        Me.TextAssociation.Margin = New System.Windows.Forms.Padding(2)
        Me.TextAssociation.Name = "TextAssociation"
        Me.TextAssociation.Size = New System.Drawing.Size(159, 19)
        Me.TextAssociation.TabIndex = 175
        Me.ToolTipLanguage.SetToolTip(Me.TextAssociation, "Désignation d'affectation de l'appel à un utilisateur")
        '
        'ButtonAssociated
        '
        Me.ButtonAssociated.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonAssociated.FlatAppearance.BorderSize = 0
        Me.ButtonAssociated.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonAssociated.Image = CType(resources.GetObject("ButtonAssociated.Image"), System.Drawing.Image)
        Me.ButtonAssociated.Location = New System.Drawing.Point(294, 203)
        Me.ButtonAssociated.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonAssociated.Name = "ButtonAssociated"
        Me.ButtonAssociated.Size = New System.Drawing.Size(22, 20)
        Me.ButtonAssociated.TabIndex = 177
        Me.ToolTipLanguage.SetToolTip(Me.ButtonAssociated, "Sélection des Catégories associées...")
        Me.ButtonAssociated.UseVisualStyleBackColor = True
        '
        'ButtonStar4
        '
        Me.ButtonStar4.AutoSize = True
        Me.ButtonStar4.FlatAppearance.BorderSize = 0
        Me.ButtonStar4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar4.ImageIndex = 0
        Me.ButtonStar4.ImageList = Me.ImageListStar
        Me.ButtonStar4.Location = New System.Drawing.Point(198, 230)
        Me.ButtonStar4.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar4.Name = "ButtonStar4"
        Me.ButtonStar4.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar4.TabIndex = 181
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar4, "Notation 4/4")
        Me.ButtonStar4.UseVisualStyleBackColor = True
        '
        'ImageListStar
        '
        Me.ImageListStar.ImageStream = CType(resources.GetObject("ImageListStar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListStar.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListStar.Images.SetKeyName(0, "starNo")
        Me.ImageListStar.Images.SetKeyName(1, "starYes")
        '
        'ButtonStar3
        '
        Me.ButtonStar3.AutoSize = True
        Me.ButtonStar3.FlatAppearance.BorderSize = 0
        Me.ButtonStar3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar3.ImageIndex = 0
        Me.ButtonStar3.ImageList = Me.ImageListStar
        Me.ButtonStar3.Location = New System.Drawing.Point(177, 230)
        Me.ButtonStar3.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar3.Name = "ButtonStar3"
        Me.ButtonStar3.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar3.TabIndex = 180
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar3, "Notation 3/4")
        Me.ButtonStar3.UseVisualStyleBackColor = True
        '
        'ButtonStar2
        '
        Me.ButtonStar2.AutoSize = True
        Me.ButtonStar2.FlatAppearance.BorderSize = 0
        Me.ButtonStar2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar2.ImageIndex = 0
        Me.ButtonStar2.ImageList = Me.ImageListStar
        Me.ButtonStar2.Location = New System.Drawing.Point(156, 230)
        Me.ButtonStar2.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar2.Name = "ButtonStar2"
        Me.ButtonStar2.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar2.TabIndex = 179
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar2, "Notation 2/4")
        Me.ButtonStar2.UseVisualStyleBackColor = True
        '
        'ButtonStar1
        '
        Me.ButtonStar1.AutoSize = True
        Me.ButtonStar1.FlatAppearance.BorderSize = 0
        Me.ButtonStar1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar1.ImageIndex = 0
        Me.ButtonStar1.ImageList = Me.ImageListStar
        Me.ButtonStar1.Location = New System.Drawing.Point(135, 230)
        Me.ButtonStar1.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar1.Name = "ButtonStar1"
        Me.ButtonStar1.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar1.TabIndex = 178
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar1, "Notation 1/4")
        Me.ButtonStar1.UseVisualStyleBackColor = True
        '
        'SetProspect
        '
        Me.SetProspect.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColLabel, Me.ColData})
        Me.SetProspect.FullRowSelect = True
        ListViewGroup1.Header = "Dates"
        ListViewGroup1.Name = "GroupIdentity"
        ListViewGroup2.Header = "ListViewGroup"
        ListViewGroup2.Name = "GroupAddress"
        ListViewGroup3.Header = "ListViewGroup"
        ListViewGroup3.Name = "GroupInformation"
        Me.SetProspect.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3})
        Me.SetProspect.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.SetProspect.LabelEdit = True
        Me.SetProspect.Location = New System.Drawing.Point(10, 25)
        Me.SetProspect.MultiSelect = False
        Me.SetProspect.Name = "SetProspect"
        Me.SetProspect.Size = New System.Drawing.Size(235, 352)
        Me.SetProspect.TabIndex = 148
        Me.SetProspect.UseCompatibleStateImageBehavior = False
        Me.SetProspect.View = System.Windows.Forms.View.Details
        '
        'ColLabel
        '
        Me.ColLabel.Text = "Label"
        Me.ColLabel.Width = 100
        '
        'ColData
        '
        Me.ColData.Text = "Information"
        Me.ColData.Width = 150
        '
        'ToolProspect
        '
        Me.ToolProspect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProspectCompany, Me.ToolProspectContact, Me.ToolProspectSeparator1, Me.ToolProspectExport, Me.ToolProspectMail})
        Me.ToolProspect.Location = New System.Drawing.Point(0, 0)
        Me.ToolProspect.Name = "ToolProspect"
        Me.ToolProspect.Size = New System.Drawing.Size(586, 25)
        Me.ToolProspect.TabIndex = 150
        Me.ToolProspect.Text = "ToolStrip1"
        '
        'ToolProspectCompany
        '
        Me.ToolProspectCompany.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProspectCompany.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProspectCompanyNew})
        Me.ToolProspectCompany.Image = CType(resources.GetObject("ToolProspectCompany.Image"), System.Drawing.Image)
        Me.ToolProspectCompany.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProspectCompany.Name = "ToolProspectCompany"
        Me.ToolProspectCompany.Size = New System.Drawing.Size(29, 22)
        Me.ToolProspectCompany.ToolTipText = "Sélectionner une société..."
        '
        'ToolProspectCompanyNew
        '
        Me.ToolProspectCompanyNew.Image = CType(resources.GetObject("ToolProspectCompanyNew.Image"), System.Drawing.Image)
        Me.ToolProspectCompanyNew.Name = "ToolProspectCompanyNew"
        Me.ToolProspectCompanyNew.Size = New System.Drawing.Size(131, 22)
        Me.ToolProspectCompanyNew.Text = "&Nouveau..."
        '
        'ToolProspectContact
        '
        Me.ToolProspectContact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProspectContact.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProspectContactNew})
        Me.ToolProspectContact.Image = CType(resources.GetObject("ToolProspectContact.Image"), System.Drawing.Image)
        Me.ToolProspectContact.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProspectContact.Name = "ToolProspectContact"
        Me.ToolProspectContact.Size = New System.Drawing.Size(29, 22)
        Me.ToolProspectContact.ToolTipText = "Sélectionner un contact..."
        '
        'ToolProspectContactNew
        '
        Me.ToolProspectContactNew.Image = CType(resources.GetObject("ToolProspectContactNew.Image"), System.Drawing.Image)
        Me.ToolProspectContactNew.Name = "ToolProspectContactNew"
        Me.ToolProspectContactNew.Size = New System.Drawing.Size(131, 22)
        Me.ToolProspectContactNew.Text = "&Nouveau..."
        '
        'ToolProspectSeparator1
        '
        Me.ToolProspectSeparator1.Name = "ToolProspectSeparator1"
        Me.ToolProspectSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolProspectExport
        '
        Me.ToolProspectExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProspectExport.Image = CType(resources.GetObject("ToolProspectExport.Image"), System.Drawing.Image)
        Me.ToolProspectExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProspectExport.Name = "ToolProspectExport"
        Me.ToolProspectExport.Size = New System.Drawing.Size(23, 22)
        Me.ToolProspectExport.ToolTipText = "Exporter les informations dans un fichier..."
        '
        'ToolProspectMail
        '
        Me.ToolProspectMail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProspectMail.Image = CType(resources.GetObject("ToolProspectMail.Image"), System.Drawing.Image)
        Me.ToolProspectMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProspectMail.Name = "ToolProspectMail"
        Me.ToolProspectMail.Size = New System.Drawing.Size(23, 22)
        Me.ToolProspectMail.ToolTipText = "Envoyer les informations par email..."
        '
        'TabProspect
        '
        Me.TabProspect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabProspect.Controls.Add(Me.TabPage1)
        Me.TabProspect.Controls.Add(Me.TabPage2)
        Me.TabProspect.Controls.Add(Me.TabPageOther)
        Me.TabProspect.Location = New System.Drawing.Point(250, 49)
        Me.TabProspect.Margin = New System.Windows.Forms.Padding(2)
        Me.TabProspect.Name = "TabProspect"
        Me.TabProspect.SelectedIndex = 0
        Me.TabProspect.Size = New System.Drawing.Size(327, 287)
        Me.TabProspect.TabIndex = 151
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LabelRank)
        Me.TabPage1.Controls.Add(Me.ButtonStar4)
        Me.TabPage1.Controls.Add(Me.ButtonStar3)
        Me.TabPage1.Controls.Add(Me.ButtonStar2)
        Me.TabPage1.Controls.Add(Me.ButtonStar1)
        Me.TabPage1.Controls.Add(Me.ButtonAssociated)
        Me.TabPage1.Controls.Add(Me.LabelAssociation)
        Me.TabPage1.Controls.Add(Me.TextAssociation)
        Me.TabPage1.Controls.Add(Me.CheckProject)
        Me.TabPage1.Controls.Add(Me.DateProject)
        Me.TabPage1.Controls.Add(Me.ButtonStatus)
        Me.TabPage1.Controls.Add(Me.ListProspectStatus)
        Me.TabPage1.Controls.Add(Me.LabelStatus)
        Me.TabPage1.Controls.Add(Me.ListProspectQuality)
        Me.TabPage1.Controls.Add(Me.LabelQuality)
        Me.TabPage1.Controls.Add(Me.LabelCampaign)
        Me.TabPage1.Controls.Add(Me.TextProspectCampaign)
        Me.TabPage1.Controls.Add(Me.ButtonCategory)
        Me.TabPage1.Controls.Add(Me.ListProspectCategory)
        Me.TabPage1.Controls.Add(Me.LabelCategory)
        Me.TabPage1.Controls.Add(Me.CheckRecall)
        Me.TabPage1.Controls.Add(Me.DateRecall)
        Me.TabPage1.Controls.Add(Me.DateTimePicker1)
        Me.TabPage1.Controls.Add(Me.LabelDate)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Size = New System.Drawing.Size(319, 261)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Appel"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LabelRank
        '
        Me.LabelRank.AutoEllipsis = True
        Me.LabelRank.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRank.Location = New System.Drawing.Point(9, 236)
        Me.LabelRank.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelRank.Name = "LabelRank"
        Me.LabelRank.Size = New System.Drawing.Size(116, 15)
        Me.LabelRank.TabIndex = 182
        Me.LabelRank.Text = "Notation"
        Me.LabelRank.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelAssociation
        '
        Me.LabelAssociation.AutoEllipsis = True
        Me.LabelAssociation.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAssociation.Location = New System.Drawing.Point(9, 206)
        Me.LabelAssociation.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelAssociation.Name = "LabelAssociation"
        Me.LabelAssociation.Size = New System.Drawing.Size(116, 15)
        Me.LabelAssociation.TabIndex = 176
        Me.LabelAssociation.Text = "Affecter à"
        Me.LabelAssociation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckProject
        '
        Me.CheckProject.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckProject.Image = CType(resources.GetObject("CheckProject.Image"), System.Drawing.Image)
        Me.CheckProject.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckProject.Location = New System.Drawing.Point(9, 60)
        Me.CheckProject.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckProject.Name = "CheckProject"
        Me.CheckProject.Size = New System.Drawing.Size(116, 25)
        Me.CheckProject.TabIndex = 174
        Me.CheckProject.Text = "Projet pour le"
        Me.CheckProject.UseVisualStyleBackColor = True
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoEllipsis = True
        Me.LabelStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStatus.Location = New System.Drawing.Point(9, 128)
        Me.LabelStatus.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(116, 15)
        Me.LabelStatus.TabIndex = 170
        Me.LabelStatus.Text = "Statut principal"
        Me.LabelStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelQuality
        '
        Me.LabelQuality.AutoEllipsis = True
        Me.LabelQuality.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelQuality.Location = New System.Drawing.Point(9, 176)
        Me.LabelQuality.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelQuality.Name = "LabelQuality"
        Me.LabelQuality.Size = New System.Drawing.Size(116, 15)
        Me.LabelQuality.TabIndex = 168
        Me.LabelQuality.Text = "Qualité de la relation"
        Me.LabelQuality.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelCampaign
        '
        Me.LabelCampaign.AutoEllipsis = True
        Me.LabelCampaign.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCampaign.Location = New System.Drawing.Point(9, 154)
        Me.LabelCampaign.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelCampaign.Name = "LabelCampaign"
        Me.LabelCampaign.Size = New System.Drawing.Size(116, 15)
        Me.LabelCampaign.TabIndex = 167
        Me.LabelCampaign.Text = "Campagne"
        Me.LabelCampaign.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextProspectCampaign
        '
        Me.TextProspectCampaign.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextProspectCampaign.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextProspectCampaign.Location = New System.Drawing.Point(133, 151)
        Me.TextProspectCampaign.Margin = New System.Windows.Forms.Padding(2)
        Me.TextProspectCampaign.Name = "TextProspectCampaign"
        Me.TextProspectCampaign.Size = New System.Drawing.Size(185, 19)
        Me.TextProspectCampaign.TabIndex = 166
        '
        'ListProspectCategory
        '
        Me.ListProspectCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListProspectCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListProspectCategory.FormattingEnabled = True
        Me.ListProspectCategory.Location = New System.Drawing.Point(132, 101)
        Me.ListProspectCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.ListProspectCategory.Name = "ListProspectCategory"
        Me.ListProspectCategory.Size = New System.Drawing.Size(159, 21)
        Me.ListProspectCategory.TabIndex = 164
        '
        'LabelCategory
        '
        Me.LabelCategory.AutoEllipsis = True
        Me.LabelCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCategory.Location = New System.Drawing.Point(9, 103)
        Me.LabelCategory.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelCategory.Name = "LabelCategory"
        Me.LabelCategory.Size = New System.Drawing.Size(116, 15)
        Me.LabelCategory.TabIndex = 163
        Me.LabelCategory.Text = "Catégorie Principale"
        Me.LabelCategory.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckRecall
        '
        Me.CheckRecall.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckRecall.Image = CType(resources.GetObject("CheckRecall.Image"), System.Drawing.Image)
        Me.CheckRecall.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckRecall.Location = New System.Drawing.Point(9, 34)
        Me.CheckRecall.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckRecall.Name = "CheckRecall"
        Me.CheckRecall.Size = New System.Drawing.Size(116, 26)
        Me.CheckRecall.TabIndex = 162
        Me.CheckRecall.Text = "Rappeler le"
        Me.CheckRecall.UseVisualStyleBackColor = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker1.Location = New System.Drawing.Point(132, 5)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(2)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(185, 19)
        Me.DateTimePicker1.TabIndex = 159
        '
        'LabelDate
        '
        Me.LabelDate.AutoEllipsis = True
        Me.LabelDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDate.Location = New System.Drawing.Point(9, 7)
        Me.LabelDate.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDate.Name = "LabelDate"
        Me.LabelDate.Size = New System.Drawing.Size(116, 15)
        Me.LabelDate.TabIndex = 158
        Me.LabelDate.Text = "Date premier Appel"
        Me.LabelDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TextProspectNotes)
        Me.TabPage2.Controls.Add(Me.ToolBarNotes)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage2.Size = New System.Drawing.Size(319, 261)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Note"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TextProspectNotes
        '
        Me.TextProspectNotes.Location = New System.Drawing.Point(2, 23)
        Me.TextProspectNotes.Margin = New System.Windows.Forms.Padding(2)
        Me.TextProspectNotes.Multiline = True
        Me.TextProspectNotes.Name = "TextProspectNotes"
        Me.TextProspectNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextProspectNotes.Size = New System.Drawing.Size(291, 232)
        Me.TextProspectNotes.TabIndex = 85
        '
        'ToolBarNotes
        '
        Me.ToolBarNotes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolNotesLabel, Me.ToolNotesDate, Me.ToolNotesFile})
        Me.ToolBarNotes.Location = New System.Drawing.Point(2, 2)
        Me.ToolBarNotes.Name = "ToolBarNotes"
        Me.ToolBarNotes.Size = New System.Drawing.Size(315, 25)
        Me.ToolBarNotes.TabIndex = 84
        Me.ToolBarNotes.Text = "ToolBarNotes"
        '
        'ToolNotesLabel
        '
        Me.ToolNotesLabel.Name = "ToolNotesLabel"
        Me.ToolNotesLabel.Size = New System.Drawing.Size(89, 22)
        Me.ToolNotesLabel.Text = "Quelques notes"
        '
        'ToolNotesDate
        '
        Me.ToolNotesDate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolNotesDate.Image = My.Resources.Resources.dateInsert
        Me.ToolNotesDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolNotesDate.Name = "ToolNotesDate"
        Me.ToolNotesDate.Size = New System.Drawing.Size(23, 22)
        Me.ToolNotesDate.Text = "ToolNotesDate"
        Me.ToolNotesDate.ToolTipText = "Insérer la date et l'heure"
        '
        'ToolNotesFile
        '
        Me.ToolNotesFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolNotesFile.Image = My.Resources.Resources.DataNew
        Me.ToolNotesFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolNotesFile.Name = "ToolNotesFile"
        Me.ToolNotesFile.Size = New System.Drawing.Size(23, 22)
        Me.ToolNotesFile.Text = "ToolNotesFile"
        Me.ToolNotesFile.ToolTipText = "Insérer le contenu d'un fichier texte..."
        '
        'TabPageOther
        '
        Me.TabPageOther.Controls.Add(Me.DataGridCustomPro)
        Me.TabPageOther.Controls.Add(Me.ToolBarCustomPro)
        Me.TabPageOther.Location = New System.Drawing.Point(4, 22)
        Me.TabPageOther.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPageOther.Name = "TabPageOther"
        Me.TabPageOther.Size = New System.Drawing.Size(319, 261)
        Me.TabPageOther.TabIndex = 2
        Me.TabPageOther.Text = "Autre information"
        Me.TabPageOther.UseVisualStyleBackColor = True
        '
        'DataGridCustomPro
        '
        Me.DataGridCustomPro.AllowUserToOrderColumns = True
        Me.DataGridCustomPro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridCustomPro.ColumnHeadersHeight = 25
        Me.DataGridCustomPro.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColCustomLabel, Me.ColCustomInfo})
        Me.DataGridCustomPro.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DataGridCustomPro.Location = New System.Drawing.Point(0, 28)
        Me.DataGridCustomPro.Name = "DataGridCustomPro"
        Me.DataGridCustomPro.RowTemplate.Height = 24
        Me.DataGridCustomPro.Size = New System.Drawing.Size(319, 233)
        Me.DataGridCustomPro.TabIndex = 103
        '
        'ToolBarCustomPro
        '
        Me.ToolBarCustomPro.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCustomProLabel, Me.ToolCustomProClear, Me.ToolCustomProSeparator, Me.ToolCustomProExport, Me.ToolCustomProImport, Me.ToolCustomProSeparator2, Me.ToolCustomProDefaultValue})
        Me.ToolBarCustomPro.Location = New System.Drawing.Point(0, 0)
        Me.ToolBarCustomPro.Name = "ToolBarCustomPro"
        Me.ToolBarCustomPro.Size = New System.Drawing.Size(319, 25)
        Me.ToolBarCustomPro.TabIndex = 102
        '
        'ToolCustomProLabel
        '
        Me.ToolCustomProLabel.Name = "ToolCustomProLabel"
        Me.ToolCustomProLabel.Size = New System.Drawing.Size(116, 22)
        Me.ToolCustomProLabel.Text = "Détails personnalisés"
        '
        'ToolCustomProClear
        '
        Me.ToolCustomProClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomProClear.Enabled = False
        Me.ToolCustomProClear.Image = CType(resources.GetObject("ToolCustomProClear.Image"), System.Drawing.Image)
        Me.ToolCustomProClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomProClear.Name = "ToolCustomProClear"
        Me.ToolCustomProClear.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomProClear.ToolTipText = "Vider le contenu du tableau..."
        '
        'ToolCustomProSeparator
        '
        Me.ToolCustomProSeparator.Name = "ToolCustomProSeparator"
        Me.ToolCustomProSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'ToolCustomProExport
        '
        Me.ToolCustomProExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomProExport.Enabled = False
        Me.ToolCustomProExport.Image = CType(resources.GetObject("ToolCustomProExport.Image"), System.Drawing.Image)
        Me.ToolCustomProExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomProExport.Name = "ToolCustomProExport"
        Me.ToolCustomProExport.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomProExport.ToolTipText = "Exporter dans un fichier CSV..."
        '
        'ToolCustomProImport
        '
        Me.ToolCustomProImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomProImport.Image = CType(resources.GetObject("ToolCustomProImport.Image"), System.Drawing.Image)
        Me.ToolCustomProImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomProImport.Name = "ToolCustomProImport"
        Me.ToolCustomProImport.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomProImport.ToolTipText = "Importer depuis un fichier CSV..."
        '
        'ToolCustomProSeparator2
        '
        Me.ToolCustomProSeparator2.Name = "ToolCustomProSeparator2"
        Me.ToolCustomProSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolCustomProDefaultValue
        '
        Me.ToolCustomProDefaultValue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomProDefaultValue.Image = CType(resources.GetObject("ToolCustomProDefaultValue.Image"), System.Drawing.Image)
        Me.ToolCustomProDefaultValue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomProDefaultValue.Name = "ToolCustomProDefaultValue"
        Me.ToolCustomProDefaultValue.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomProDefaultValue.ToolTipText = "Enregistrement des Champs personnalisés par défaut...."
        '
        'ValueDateChange
        '
        Me.ValueDateChange.AutoEllipsis = True
        Me.ValueDateChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueDateChange.Location = New System.Drawing.Point(476, 25)
        Me.ValueDateChange.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ValueDateChange.Name = "ValueDateChange"
        Me.ValueDateChange.Size = New System.Drawing.Size(72, 15)
        Me.ValueDateChange.TabIndex = 154
        Me.ValueDateChange.Text = "01/01/2012"
        Me.ValueDateChange.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ValueDateCreate
        '
        Me.ValueDateCreate.AutoEllipsis = True
        Me.ValueDateCreate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValueDateCreate.Location = New System.Drawing.Point(400, 25)
        Me.ValueDateCreate.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ValueDateCreate.Name = "ValueDateCreate"
        Me.ValueDateCreate.Size = New System.Drawing.Size(72, 15)
        Me.ValueDateCreate.TabIndex = 153
        Me.ValueDateCreate.Text = "01/01/2012"
        Me.ValueDateCreate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelDateCreateChange
        '
        Me.LabelDateCreateChange.AutoEllipsis = True
        Me.LabelDateCreateChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateCreateChange.Location = New System.Drawing.Point(250, 25)
        Me.LabelDateCreateChange.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDateCreateChange.Name = "LabelDateCreateChange"
        Me.LabelDateCreateChange.Size = New System.Drawing.Size(148, 15)
        Me.LabelDateCreateChange.TabIndex = 152
        Me.LabelDateCreateChange.Text = "Dates Création-Modification :"
        Me.LabelDateCreateChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Location = New System.Drawing.Point(0, 386)
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(586, 22)
        Me.StatusInfobar.TabIndex = 155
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
        'ColCustomLabel
        '
        Me.ColCustomLabel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColCustomLabel.DefaultCellStyle = DataGridViewCellStyle1
        Me.ColCustomLabel.Frozen = True
        Me.ColCustomLabel.HeaderText = "Label personnalisé"
        Me.ColCustomLabel.MinimumWidth = 100
        Me.ColCustomLabel.Name = "ColCustomLabel"
        Me.ColCustomLabel.Width = 120
        '
        'ColCustomInfo
        '
        Me.ColCustomInfo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColCustomInfo.HeaderText = "Information"
        Me.ColCustomInfo.MinimumWidth = 50
        Me.ColCustomInfo.Name = "ColCustomInfo"
        Me.ColCustomInfo.Width = 84
        '
        'ProspectingDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(586, 408)
        Me.Controls.Add(Me.StatusInfobar)
        Me.Controls.Add(Me.ValueDateChange)
        Me.Controls.Add(Me.ValueDateCreate)
        Me.Controls.Add(Me.LabelDateCreateChange)
        Me.Controls.Add(Me.TabProspect)
        Me.Controls.Add(Me.ToolProspect)
        Me.Controls.Add(Me.SetProspect)
        Me.Controls.Add(Me.CommandDialogZone)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "ProspectingDialog"
        Me.Text = "Prospection"
        Me.CommandDialogZone.ResumeLayout(False)
        Me.ToolProspect.ResumeLayout(False)
        Me.ToolProspect.PerformLayout()
        Me.TabProspect.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ToolBarNotes.ResumeLayout(False)
        Me.ToolBarNotes.PerformLayout()
        Me.TabPageOther.ResumeLayout(False)
        Me.TabPageOther.PerformLayout()
        CType(Me.DataGridCustomPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBarCustomPro.ResumeLayout(False)
        Me.ToolBarCustomPro.PerformLayout()
        Me.StatusInfobar.ResumeLayout(False)
        Me.StatusInfobar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CommandDialogZone As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents SetProspect As System.Windows.Forms.ListView
    Friend WithEvents ColLabel As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColData As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolProspect As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolProspectCompany As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolProspectCompanyNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolProspectContact As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolProspectContactNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabProspect As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TextProspectNotes As System.Windows.Forms.TextBox
    Friend WithEvents ToolBarNotes As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolNotesLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolNotesDate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolNotesFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ValueDateChange As System.Windows.Forms.Label
    Friend WithEvents ValueDateCreate As System.Windows.Forms.Label
    Friend WithEvents LabelDateCreateChange As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelDate As System.Windows.Forms.Label
    Friend WithEvents DateRecall As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckRecall As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCategory As System.Windows.Forms.Button
    Friend WithEvents ListProspectCategory As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCategory As System.Windows.Forms.Label
    Friend WithEvents LabelCampaign As System.Windows.Forms.Label
    Friend WithEvents TextProspectCampaign As System.Windows.Forms.TextBox
    Friend WithEvents ListProspectQuality As System.Windows.Forms.ComboBox
    Friend WithEvents LabelQuality As System.Windows.Forms.Label
    Friend WithEvents ButtonStatus As System.Windows.Forms.Button
    Friend WithEvents ListProspectStatus As System.Windows.Forms.ComboBox
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents CheckProject As System.Windows.Forms.CheckBox
    Friend WithEvents DateProject As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelAssociation As System.Windows.Forms.Label
    Friend WithEvents TextAssociation As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAssociated As System.Windows.Forms.Button
    Friend WithEvents ToolProspectSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolProspectExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProspectMail As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPageOther As System.Windows.Forms.TabPage
    Friend WithEvents DataGridCustomPro As System.Windows.Forms.DataGridView
    Friend WithEvents ToolBarCustomPro As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolCustomProLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolCustomProClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolCustomProSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolCustomProExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolCustomProImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolCustomProSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolCustomProDefaultValue As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageListStar As System.Windows.Forms.ImageList
    Friend WithEvents LabelRank As System.Windows.Forms.Label
    Friend WithEvents ButtonStar4 As System.Windows.Forms.Button
    Friend WithEvents ButtonStar3 As System.Windows.Forms.Button
    Friend WithEvents ButtonStar2 As System.Windows.Forms.Button
    Friend WithEvents ButtonStar1 As System.Windows.Forms.Button
    Friend WithEvents StatusInfobar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusInfoErrorButton As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusInfoLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ColCustomLabel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCustomInfo As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
