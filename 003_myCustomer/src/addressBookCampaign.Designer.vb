<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddressBookCampaign
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddressBookCampaign))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextInfo = New System.Windows.Forms.TextBox()
        Me.ListType = New System.Windows.Forms.ComboBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ButtonStar1 = New System.Windows.Forms.Button()
        Me.ImageListStar = New System.Windows.Forms.ImageList(Me.components)
        Me.ButtonStar4 = New System.Windows.Forms.Button()
        Me.ButtonStar3 = New System.Windows.Forms.Button()
        Me.ButtonStar2 = New System.Windows.Forms.Button()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.CheckAddHistoryCampaign = New System.Windows.Forms.CheckBox()
        Me.PanelCall = New System.Windows.Forms.Panel()
        Me.SplitCall = New System.Windows.Forms.SplitContainer()
        Me.TextNotes = New System.Windows.Forms.TextBox()
        Me.DataGridCustom = New System.Windows.Forms.DataGridView()
        Me.OtherDetails = New System.Windows.Forms.GroupBox()
        Me.CheckReminder = New System.Windows.Forms.CheckBox()
        Me.ToolCommands = New System.Windows.Forms.ToolStrip()
        Me.ButtonInsertDate = New System.Windows.Forms.ToolStripButton()
        Me.ButtonInsertHour = New System.Windows.Forms.ToolStripButton()
        Me.ButtonCallCancel = New System.Windows.Forms.ToolStripButton()
        Me.ButtonCallValid = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonCallEnd = New System.Windows.Forms.ToolStripButton()
        Me.LabelCallTimer = New System.Windows.Forms.ToolStripLabel()
        Me.ButtonCallStart = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LabelCampaignName = New System.Windows.Forms.ToolStripLabel()
        Me.TextCampaignName = New System.Windows.Forms.ToolStripTextBox()
        Me.DataGridCampaign = New System.Windows.Forms.DataGridView()
        Me.TimerCall = New System.Windows.Forms.Timer(Me.components)
        Me.ColCustomLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCustomInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusInfobar.SuspendLayout()
        Me.PanelCall.SuspendLayout()
        CType(Me.SplitCall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitCall.Panel1.SuspendLayout()
        Me.SplitCall.Panel2.SuspendLayout()
        Me.SplitCall.SuspendLayout()
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OtherDetails.SuspendLayout()
        Me.ToolCommands.SuspendLayout()
        CType(Me.DataGridCampaign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Location = New System.Drawing.Point(3, 530)
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(765, 22)
        Me.StatusInfobar.SizingGrip = False
        Me.StatusInfobar.TabIndex = 77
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
        'TextInfo
        '
        Me.TextInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextInfo.Enabled = False
        Me.TextInfo.Location = New System.Drawing.Point(203, 48)
        Me.TextInfo.Name = "TextInfo"
        Me.TextInfo.Size = New System.Drawing.Size(354, 20)
        Me.TextInfo.TabIndex = 81
        Me.ToolTipLanguage.SetToolTip(Me.TextInfo, "Champ de saisie de l'information")
        '
        'ListType
        '
        Me.ListType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListType.Enabled = False
        Me.ListType.FormattingEnabled = True
        Me.ListType.Location = New System.Drawing.Point(16, 47)
        Me.ListType.Margin = New System.Windows.Forms.Padding(2)
        Me.ListType.Name = "ListType"
        Me.ListType.Size = New System.Drawing.Size(182, 21)
        Me.ListType.TabIndex = 127
        Me.ToolTipLanguage.SetToolTip(Me.ListType, "Liste des types de désignation de l'nformation")
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Image = My.Resources.Resources.Cancel
        Me.OK_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OK_Button.Location = New System.Drawing.Point(669, 492)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(92, 30)
        Me.OK_Button.TabIndex = 76
        Me.OK_Button.Text = "Fermer"
        Me.OK_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.OK_Button, "Ferme l'écran et arrête la campagne")
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'ButtonStar1
        '
        Me.ButtonStar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonStar1.AutoSize = True
        Me.ButtonStar1.FlatAppearance.BorderSize = 0
        Me.ButtonStar1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar1.ImageIndex = 0
        Me.ButtonStar1.ImageList = Me.ImageListStar
        Me.ButtonStar1.Location = New System.Drawing.Point(642, 44)
        Me.ButtonStar1.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar1.Name = "ButtonStar1"
        Me.ButtonStar1.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar1.TabIndex = 129
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar1, "Notation 1/4")
        Me.ButtonStar1.UseVisualStyleBackColor = True
        '
        'ImageListStar
        '
        Me.ImageListStar.ImageStream = CType(resources.GetObject("ImageListStar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListStar.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListStar.Images.SetKeyName(0, "starNo")
        Me.ImageListStar.Images.SetKeyName(1, "starYes")
        '
        'ButtonStar4
        '
        Me.ButtonStar4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonStar4.AutoSize = True
        Me.ButtonStar4.FlatAppearance.BorderSize = 0
        Me.ButtonStar4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar4.ImageIndex = 0
        Me.ButtonStar4.ImageList = Me.ImageListStar
        Me.ButtonStar4.Location = New System.Drawing.Point(720, 44)
        Me.ButtonStar4.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar4.Name = "ButtonStar4"
        Me.ButtonStar4.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar4.TabIndex = 132
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar4, "Notation 4/4")
        Me.ButtonStar4.UseVisualStyleBackColor = True
        '
        'ButtonStar3
        '
        Me.ButtonStar3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonStar3.AutoSize = True
        Me.ButtonStar3.FlatAppearance.BorderSize = 0
        Me.ButtonStar3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar3.ImageIndex = 0
        Me.ButtonStar3.ImageList = Me.ImageListStar
        Me.ButtonStar3.Location = New System.Drawing.Point(694, 44)
        Me.ButtonStar3.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar3.Name = "ButtonStar3"
        Me.ButtonStar3.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar3.TabIndex = 131
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar3, "Notation 3/4")
        Me.ButtonStar3.UseVisualStyleBackColor = True
        '
        'ButtonStar2
        '
        Me.ButtonStar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonStar2.AutoSize = True
        Me.ButtonStar2.FlatAppearance.BorderSize = 0
        Me.ButtonStar2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStar2.ImageIndex = 0
        Me.ButtonStar2.ImageList = Me.ImageListStar
        Me.ButtonStar2.Location = New System.Drawing.Point(668, 44)
        Me.ButtonStar2.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonStar2.Name = "ButtonStar2"
        Me.ButtonStar2.Size = New System.Drawing.Size(22, 24)
        Me.ButtonStar2.TabIndex = 130
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar2, "Notation 2/4")
        Me.ButtonStar2.UseVisualStyleBackColor = True
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHelp.Image = My.Resources.Resources.IcoHelp
        Me.ButtonHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHelp.Location = New System.Drawing.Point(6, 492)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(90, 30)
        Me.ButtonHelp.TabIndex = 136
        Me.ButtonHelp.Text = "Aide"
        Me.ButtonHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonHelp, "Affiche l'aide dédiée à cet écran")
        Me.ButtonHelp.Visible = False
        '
        'CheckAddHistoryCampaign
        '
        Me.CheckAddHistoryCampaign.AutoEllipsis = True
        Me.CheckAddHistoryCampaign.Location = New System.Drawing.Point(16, 19)
        Me.CheckAddHistoryCampaign.Name = "CheckAddHistoryCampaign"
        Me.CheckAddHistoryCampaign.Size = New System.Drawing.Size(541, 20)
        Me.CheckAddHistoryCampaign.TabIndex = 80
        Me.CheckAddHistoryCampaign.Text = "Ajouter une information à l'historique"
        Me.CheckAddHistoryCampaign.UseVisualStyleBackColor = True
        '
        'PanelCall
        '
        Me.PanelCall.BackColor = System.Drawing.SystemColors.Window
        Me.PanelCall.Controls.Add(Me.SplitCall)
        Me.PanelCall.Controls.Add(Me.OtherDetails)
        Me.PanelCall.Controls.Add(Me.ToolCommands)
        Me.PanelCall.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCall.Location = New System.Drawing.Point(3, 155)
        Me.PanelCall.Name = "PanelCall"
        Me.PanelCall.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelCall.Size = New System.Drawing.Size(765, 326)
        Me.PanelCall.TabIndex = 134
        '
        'SplitCall
        '
        Me.SplitCall.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitCall.Location = New System.Drawing.Point(3, 41)
        Me.SplitCall.Name = "SplitCall"
        '
        'SplitCall.Panel1
        '
        Me.SplitCall.Panel1.Controls.Add(Me.TextNotes)
        Me.SplitCall.Panel1MinSize = 100
        '
        'SplitCall.Panel2
        '
        Me.SplitCall.Panel2.Controls.Add(Me.DataGridCustom)
        Me.SplitCall.Panel2MinSize = 100
        Me.SplitCall.Size = New System.Drawing.Size(759, 197)
        Me.SplitCall.SplitterDistance = 367
        Me.SplitCall.SplitterWidth = 9
        Me.SplitCall.TabIndex = 137
        '
        'TextNotes
        '
        Me.TextNotes.AcceptsReturn = True
        Me.TextNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextNotes.Enabled = False
        Me.TextNotes.Location = New System.Drawing.Point(0, 0)
        Me.TextNotes.Multiline = True
        Me.TextNotes.Name = "TextNotes"
        Me.TextNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextNotes.Size = New System.Drawing.Size(367, 197)
        Me.TextNotes.TabIndex = 136
        '
        'DataGridCustom
        '
        Me.DataGridCustom.AllowUserToOrderColumns = True
        Me.DataGridCustom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridCustom.ColumnHeadersHeight = 25
        Me.DataGridCustom.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColCustomLabel, Me.ColCustomInfo})
        ' Set after the columns: Mono sizes the new row's cells while a column is being added.
        Me.DataGridCustom.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridCustom.Enabled = False
        Me.DataGridCustom.Location = New System.Drawing.Point(0, 0)
        Me.DataGridCustom.Name = "DataGridCustom"
        Me.DataGridCustom.RowTemplate.Height = 24
        Me.DataGridCustom.Size = New System.Drawing.Size(383, 197)
        Me.DataGridCustom.TabIndex = 102
        '
        'OtherDetails
        '
        Me.OtherDetails.Controls.Add(Me.ButtonStar1)
        Me.OtherDetails.Controls.Add(Me.ButtonStar4)
        Me.OtherDetails.Controls.Add(Me.ButtonStar3)
        Me.OtherDetails.Controls.Add(Me.ButtonStar2)
        Me.OtherDetails.Controls.Add(Me.CheckReminder)
        Me.OtherDetails.Controls.Add(Me.ListType)
        Me.OtherDetails.Controls.Add(Me.TextInfo)
        Me.OtherDetails.Controls.Add(Me.CheckAddHistoryCampaign)
        Me.OtherDetails.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.OtherDetails.Enabled = False
        Me.OtherDetails.Location = New System.Drawing.Point(3, 238)
        Me.OtherDetails.Name = "OtherDetails"
        Me.OtherDetails.Size = New System.Drawing.Size(759, 85)
        Me.OtherDetails.TabIndex = 134
        Me.OtherDetails.TabStop = False
        '
        'CheckReminder
        '
        Me.CheckReminder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckReminder.AutoEllipsis = True
        Me.CheckReminder.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckReminder.Location = New System.Drawing.Point(578, 19)
        Me.CheckReminder.Name = "CheckReminder"
        Me.CheckReminder.Size = New System.Drawing.Size(164, 20)
        Me.CheckReminder.TabIndex = 128
        Me.CheckReminder.Text = "Marque de Rappel"
        Me.CheckReminder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckReminder.UseVisualStyleBackColor = True
        '
        'ToolCommands
        '
        Me.ToolCommands.BackColor = System.Drawing.Color.Transparent
        Me.ToolCommands.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolCommands.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonInsertDate, Me.ButtonInsertHour, Me.ButtonCallCancel, Me.ButtonCallValid, Me.ToolSeparator3, Me.ButtonCallEnd, Me.LabelCallTimer, Me.ButtonCallStart, Me.ToolSeparator1, Me.LabelCampaignName, Me.TextCampaignName})
        Me.ToolCommands.Location = New System.Drawing.Point(3, 3)
        Me.ToolCommands.Name = "ToolCommands"
        Me.ToolCommands.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolCommands.Size = New System.Drawing.Size(759, 38)
        Me.ToolCommands.TabIndex = 135
        '
        'ButtonInsertDate
        '
        Me.ButtonInsertDate.Enabled = False
        Me.ButtonInsertDate.Image = My.Resources.Resources.dateInsert
        Me.ButtonInsertDate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonInsertDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonInsertDate.Name = "ButtonInsertDate"
        Me.ButtonInsertDate.Size = New System.Drawing.Size(35, 35)
        Me.ButtonInsertDate.Text = "Date"
        Me.ButtonInsertDate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonInsertDate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonInsertDate.ToolTipText = "Insérer la date dans les Notes"
        '
        'ButtonInsertHour
        '
        Me.ButtonInsertHour.Enabled = False
        Me.ButtonInsertHour.Image = My.Resources.Resources.AlarmClock
        Me.ButtonInsertHour.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonInsertHour.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonInsertHour.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonInsertHour.Name = "ButtonInsertHour"
        Me.ButtonInsertHour.Size = New System.Drawing.Size(43, 35)
        Me.ButtonInsertHour.Text = "Heure"
        Me.ButtonInsertHour.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonInsertHour.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonInsertHour.ToolTipText = "Insérer l'heure dans les Notes"
        '
        'ButtonCallCancel
        '
        Me.ButtonCallCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonCallCancel.Enabled = False
        Me.ButtonCallCancel.Image = My.Resources.Resources.Init
        Me.ButtonCallCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCallCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonCallCancel.Name = "ButtonCallCancel"
        Me.ButtonCallCancel.Size = New System.Drawing.Size(53, 35)
        Me.ButtonCallCancel.Text = "Annuler"
        Me.ButtonCallCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCallCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonCallCancel.ToolTipText = "Annuler la prise en compte des changements"
        '
        'ButtonCallValid
        '
        Me.ButtonCallValid.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonCallValid.Enabled = False
        Me.ButtonCallValid.Image = My.Resources.Resources.Yes
        Me.ButtonCallValid.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCallValid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonCallValid.Name = "ButtonCallValid"
        Me.ButtonCallValid.Size = New System.Drawing.Size(47, 35)
        Me.ButtonCallValid.Text = "Valider"
        Me.ButtonCallValid.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCallValid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonCallValid.ToolTipText = "Validation de l'appel courant et passage au suivant"
        '
        'ToolSeparator3
        '
        Me.ToolSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolSeparator3.Name = "ToolSeparator3"
        Me.ToolSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'ButtonCallEnd
        '
        Me.ButtonCallEnd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonCallEnd.Image = My.Resources.Resources.TurnOff
        Me.ButtonCallEnd.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCallEnd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonCallEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonCallEnd.Name = "ButtonCallEnd"
        Me.ButtonCallEnd.Size = New System.Drawing.Size(27, 35)
        Me.ButtonCallEnd.Text = "Fin"
        Me.ButtonCallEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCallEnd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonCallEnd.ToolTipText = "Arrête le compteur de l'appel"
        '
        'LabelCallTimer
        '
        Me.LabelCallTimer.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LabelCallTimer.Name = "LabelCallTimer"
        Me.LabelCallTimer.Size = New System.Drawing.Size(49, 35)
        Me.LabelCallTimer.Text = "00:00:00"
        '
        'ButtonCallStart
        '
        Me.ButtonCallStart.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonCallStart.Image = My.Resources.Resources.telephone
        Me.ButtonCallStart.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonCallStart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonCallStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonCallStart.Name = "ButtonCallStart"
        Me.ButtonCallStart.Size = New System.Drawing.Size(42, 35)
        Me.ButtonCallStart.Text = "Appel"
        Me.ButtonCallStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonCallStart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonCallStart.ToolTipText = "Démarre le compteur et lance l'appel téléphonique de la sélection"
        '
        'ToolSeparator1
        '
        Me.ToolSeparator1.Name = "ToolSeparator1"
        Me.ToolSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'LabelCampaignName
        '
        Me.LabelCampaignName.Name = "LabelCampaignName"
        Me.LabelCampaignName.Size = New System.Drawing.Size(123, 35)
        Me.LabelCampaignName.Text = "Nom de la Campagne"
        '
        'TextCampaignName
        '
        Me.TextCampaignName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextCampaignName.Name = "TextCampaignName"
        Me.TextCampaignName.Size = New System.Drawing.Size(190, 38)
        Me.TextCampaignName.TextBox.MinimumSize = New System.Drawing.Size(190, 0)
        '
        'DataGridCampaign
        '
        Me.DataGridCampaign.AllowUserToAddRows = False
        Me.DataGridCampaign.AllowUserToDeleteRows = False
        Me.DataGridCampaign.AllowUserToOrderColumns = True
        Me.DataGridCampaign.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllHeaders
        Me.DataGridCampaign.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridCampaign.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridCampaign.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGridCampaign.Location = New System.Drawing.Point(3, 3)
        Me.DataGridCampaign.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridCampaign.MultiSelect = False
        Me.DataGridCampaign.Name = "DataGridCampaign"
        Me.DataGridCampaign.ReadOnly = True
        Me.DataGridCampaign.RowTemplate.Height = 24
        Me.DataGridCampaign.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridCampaign.Size = New System.Drawing.Size(765, 152)
        Me.DataGridCampaign.TabIndex = 135
        '
        'TimerCall
        '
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
        'AddressBookCampaign
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(771, 555)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.StatusInfobar)
        Me.Controls.Add(Me.PanelCall)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.DataGridCampaign)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddressBookCampaign"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "Campagne Téléphonique"
        Me.StatusInfobar.ResumeLayout(False)
        Me.StatusInfobar.PerformLayout()
        Me.PanelCall.ResumeLayout(False)
        Me.PanelCall.PerformLayout()
        Me.SplitCall.Panel1.ResumeLayout(False)
        Me.SplitCall.Panel1.PerformLayout()
        Me.SplitCall.Panel2.ResumeLayout(False)
        CType(Me.SplitCall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitCall.ResumeLayout(False)
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OtherDetails.ResumeLayout(False)
        Me.OtherDetails.PerformLayout()
        Me.ToolCommands.ResumeLayout(False)
        Me.ToolCommands.PerformLayout()
        CType(Me.DataGridCampaign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusInfobar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusInfoErrorButton As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusInfoLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents CheckAddHistoryCampaign As System.Windows.Forms.CheckBox
    Friend WithEvents TextInfo As System.Windows.Forms.TextBox
    Friend WithEvents ListType As System.Windows.Forms.ComboBox
    Friend WithEvents PanelCall As System.Windows.Forms.Panel
    Public WithEvents DataGridCampaign As System.Windows.Forms.DataGridView
    Friend WithEvents OtherDetails As System.Windows.Forms.GroupBox
    Friend WithEvents ToolCommands As System.Windows.Forms.ToolStrip
    Friend WithEvents ButtonInsertDate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonInsertHour As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextNotes As System.Windows.Forms.TextBox
    Friend WithEvents ButtonCallEnd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonCallStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents LabelCallTimer As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TimerCall As System.Windows.Forms.Timer
    Friend WithEvents ButtonCallValid As System.Windows.Forms.ToolStripButton
    Friend WithEvents CheckReminder As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCallCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitCall As System.Windows.Forms.SplitContainer
    Friend WithEvents ImageListStar As System.Windows.Forms.ImageList
    Friend WithEvents ButtonStar1 As System.Windows.Forms.Button
    Friend WithEvents ButtonStar4 As System.Windows.Forms.Button
    Friend WithEvents ButtonStar3 As System.Windows.Forms.Button
    Friend WithEvents ButtonStar2 As System.Windows.Forms.Button
    Friend WithEvents DataGridCustom As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents ToolSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LabelCampaignName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TextCampaignName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ColCustomLabel As DataGridViewTextBoxColumn
    Friend WithEvents ColCustomInfo As DataGridViewTextBoxColumn
End Class
