Partial Class InvoiceTemplate
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceTemplate))
        Me.TableLayoutCommand = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.LabelExcel = New System.Windows.Forms.Label()
        Me.LabelTemplateInvoice = New System.Windows.Forms.Label()
        Me.CheckShipper = New System.Windows.Forms.CheckBox()
        Me.CheckRecipient = New System.Windows.Forms.CheckBox()
        Me.CheckDelivry = New System.Windows.Forms.CheckBox()
        Me.TextColShipper = New System.Windows.Forms.TextBox()
        Me.TextRowShipper = New System.Windows.Forms.TextBox()
        Me.TextRowRecipient = New System.Windows.Forms.TextBox()
        Me.TextColRecipient = New System.Windows.Forms.TextBox()
        Me.TextRowDelivry = New System.Windows.Forms.TextBox()
        Me.TextColDelivry = New System.Windows.Forms.TextBox()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonLoad = New System.Windows.Forms.Button()
        Me.ButtonSelectDestination = New System.Windows.Forms.Button()
        Me.ButtonSelectTemplate = New System.Windows.Forms.Button()
        Me.TextRowProductStart = New System.Windows.Forms.TextBox()
        Me.TextRowDate = New System.Windows.Forms.TextBox()
        Me.TextColDate = New System.Windows.Forms.TextBox()
        Me.TextRowNumber = New System.Windows.Forms.TextBox()
        Me.TextColNumber = New System.Windows.Forms.TextBox()
        Me.TextRowType = New System.Windows.Forms.TextBox()
        Me.TextColType = New System.Windows.Forms.TextBox()
        Me.TextRowTitle = New System.Windows.Forms.TextBox()
        Me.TextColTitle = New System.Windows.Forms.TextBox()
        Me.TextRowReference = New System.Windows.Forms.TextBox()
        Me.TextColReference = New System.Windows.Forms.TextBox()
        Me.TextRowNotes = New System.Windows.Forms.TextBox()
        Me.TextColNotes = New System.Windows.Forms.TextBox()
        Me.TextRowDeposit = New System.Windows.Forms.TextBox()
        Me.TextColDeposit = New System.Windows.Forms.TextBox()
        Me.TextColProductRef = New System.Windows.Forms.TextBox()
        Me.TextColProductDesignation = New System.Windows.Forms.TextBox()
        Me.TextColProductCode = New System.Windows.Forms.TextBox()
        Me.TextColProductPrice = New System.Windows.Forms.TextBox()
        Me.TextColProductQuantity = New System.Windows.Forms.TextBox()
        Me.TextColProductDiscount = New System.Windows.Forms.TextBox()
        Me.TextColProductTax = New System.Windows.Forms.TextBox()
        Me.TextColProductDescription = New System.Windows.Forms.TextBox()
        Me.TextRowProductEnd = New System.Windows.Forms.TextBox()
        Me.TextColCost = New System.Windows.Forms.TextBox()
        Me.TextRowCost = New System.Windows.Forms.TextBox()
        Me.TextColDelivryCost = New System.Windows.Forms.TextBox()
        Me.TextRowDelivryCost = New System.Windows.Forms.TextBox()
        Me.TextColInsurrance = New System.Windows.Forms.TextBox()
        Me.TextRowInsurrance = New System.Windows.Forms.TextBox()
        Me.TextColVAT1 = New System.Windows.Forms.TextBox()
        Me.TextRowVAT1 = New System.Windows.Forms.TextBox()
        Me.TextColVAT2 = New System.Windows.Forms.TextBox()
        Me.TextRowVAT2 = New System.Windows.Forms.TextBox()
        Me.TextColVAT3 = New System.Windows.Forms.TextBox()
        Me.TextRowVAT3 = New System.Windows.Forms.TextBox()
        Me.TextColDelivryTax = New System.Windows.Forms.TextBox()
        Me.TextRowDelivryTax = New System.Windows.Forms.TextBox()
        Me.LabelFileTemplate = New System.Windows.Forms.Label()
        Me.CheckDate = New System.Windows.Forms.CheckBox()
        Me.CheckNumber = New System.Windows.Forms.CheckBox()
        Me.CheckType = New System.Windows.Forms.CheckBox()
        Me.CheckTitle = New System.Windows.Forms.CheckBox()
        Me.CheckReference = New System.Windows.Forms.CheckBox()
        Me.LabelDestination = New System.Windows.Forms.Label()
        Me.CheckStartProduct = New System.Windows.Forms.CheckBox()
        Me.LabelStep3InfoStep2 = New System.Windows.Forms.Label()
        Me.LabelStep3InfoStep1 = New System.Windows.Forms.Label()
        Me.CheckEndProduct = New System.Windows.Forms.CheckBox()
        Me.CheckColProductDescription = New System.Windows.Forms.CheckBox()
        Me.CheckColProductTax = New System.Windows.Forms.CheckBox()
        Me.CheckColProductDiscount = New System.Windows.Forms.CheckBox()
        Me.CheckColProductQuantity = New System.Windows.Forms.CheckBox()
        Me.CheckColProductPrice = New System.Windows.Forms.CheckBox()
        Me.CheckColProductCode = New System.Windows.Forms.CheckBox()
        Me.CheckColProductDesignation = New System.Windows.Forms.CheckBox()
        Me.CheckColProductRef = New System.Windows.Forms.CheckBox()
        Me.CheckInsurrance = New System.Windows.Forms.CheckBox()
        Me.CheckDelivryCost = New System.Windows.Forms.CheckBox()
        Me.CheckCost = New System.Windows.Forms.CheckBox()
        Me.CheckDeposit = New System.Windows.Forms.CheckBox()
        Me.CheckNotes = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.CheckVAT3 = New System.Windows.Forms.CheckBox()
        Me.CheckVAT2 = New System.Windows.Forms.CheckBox()
        Me.CheckVAT1 = New System.Windows.Forms.CheckBox()
        Me.TextTemplateFile = New System.Windows.Forms.LinkLabel()
        Me.TextDestinationFile = New System.Windows.Forms.LinkLabel()
        Me.CheckDelivryTax = New System.Windows.Forms.CheckBox()
        Me.TabStepExcel = New System.Windows.Forms.TabControl()
        Me.TabFile = New System.Windows.Forms.TabPage()
        Me.LabelInfoLoadSave = New System.Windows.Forms.Label()
        Me.LabelInfoExcelDestination = New System.Windows.Forms.Label()
        Me.LabelInfoExcelTemplate = New System.Windows.Forms.Label()
        Me.TabStep1 = New System.Windows.Forms.TabPage()
        Me.LabelStep1InfoStep3 = New System.Windows.Forms.Label()
        Me.LabelStep1InfoStep2 = New System.Windows.Forms.Label()
        Me.LabelStep1InfoStep1 = New System.Windows.Forms.Label()
        Me.LabelStep1Title = New System.Windows.Forms.Label()
        Me.TabStep2 = New System.Windows.Forms.TabPage()
        Me.LabelStep2Info = New System.Windows.Forms.Label()
        Me.LabelStep2Title = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.LabelStep3InfoStep3 = New System.Windows.Forms.Label()
        Me.LabelStep3Title = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.LabelStep4InfoStep3 = New System.Windows.Forms.Label()
        Me.LabelStep4InfoStep2 = New System.Windows.Forms.Label()
        Me.LabelStep4InfoStep1 = New System.Windows.Forms.Label()
        Me.LabelStep4Title = New System.Windows.Forms.Label()
        Me.ImageListStep = New System.Windows.Forms.ImageList(Me.components)
        Me.CheckConvertToPdf = New System.Windows.Forms.CheckBox()
        Me.TableLayoutCommand.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabStepExcel.SuspendLayout()
        Me.TabFile.SuspendLayout()
        Me.TabStep1.SuspendLayout()
        Me.TabStep2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        'TableLayoutCommand
        Me.TableLayoutCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutCommand.ColumnCount = 3
        Me.TableLayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.0!))
        Me.TableLayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutCommand.Controls.Add(Me.ButtonCancel, 2, 0)
        Me.TableLayoutCommand.Controls.Add(Me.ButtonOK, 1, 0)
        Me.TableLayoutCommand.Controls.Add(Me.ButtonHelp, 0, 0)
        Me.TableLayoutCommand.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutCommand.Location = New System.Drawing.Point(281, 427)
        Me.TableLayoutCommand.Name = "TableLayoutCommand"
        Me.TableLayoutCommand.RowCount = 1
        Me.TableLayoutCommand.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutCommand.Size = New System.Drawing.Size(285, 35)
        Me.TableLayoutCommand.TabIndex = 15
        'ButtonCancel
        Me.ButtonCancel.AutoSize = True
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancel.Image = My.Resources.Resources.Cancel
        Me.ButtonCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCancel.Location = New System.Drawing.Point(193, 3)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(89, 29)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "Fermer"
        Me.ButtonCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonCancel, "Ferme l'écran")
        'ButtonOK
        Me.ButtonOK.AutoSize = True
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonOK.Enabled = False
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOK.Image = My.Resources.Resources.Yes
        Me.ButtonOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOK.Location = New System.Drawing.Point(99, 3)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(88, 29)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "Valider"
        Me.ButtonOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonOK, "Valide les choix")
        'ButtonHelp
        Me.ButtonHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHelp.Image = My.Resources.Resources.IcoHelp
        Me.ButtonHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHelp.Location = New System.Drawing.Point(3, 3)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(90, 29)
        Me.ButtonHelp.TabIndex = 16
        Me.ButtonHelp.Text = "Aide"
        Me.ButtonHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonHelp, "Affiche une page d'aide dédiée à l'écran")
        Me.ButtonHelp.Visible = False
        'LabelExcel
        Me.LabelExcel.AutoEllipsis = True
        Me.LabelExcel.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelExcel.Image = CType(resources.GetObject("LabelExcel.Image"), System.Drawing.Image)
        Me.LabelExcel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelExcel.Location = New System.Drawing.Point(3, 3)
        Me.LabelExcel.Name = "LabelExcel"
        Me.LabelExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelExcel.Size = New System.Drawing.Size(548, 84)
        Me.LabelExcel.TabIndex = 20
        Me.LabelExcel.Text = "Désignation du Modèle de Facturation et du Fichier de Destination"
        Me.LabelExcel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'LabelTemplateInvoice
        Me.LabelTemplateInvoice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTemplateInvoice.AutoEllipsis = True
        Me.LabelTemplateInvoice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTemplateInvoice.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelTemplateInvoice.Location = New System.Drawing.Point(11, 113)
        Me.LabelTemplateInvoice.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTemplateInvoice.Name = "LabelTemplateInvoice"
        Me.LabelTemplateInvoice.Size = New System.Drawing.Size(499, 18)
        Me.LabelTemplateInvoice.TabIndex = 21
        Me.LabelTemplateInvoice.Text = "Modèle Microsoft Excel"
        Me.LabelTemplateInvoice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CheckShipper
        Me.CheckShipper.AutoEllipsis = True
        Me.CheckShipper.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckShipper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckShipper.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckShipper.Location = New System.Drawing.Point(7, 88)
        Me.CheckShipper.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckShipper.Name = "CheckShipper"
        Me.CheckShipper.Size = New System.Drawing.Size(174, 19)
        Me.CheckShipper.TabIndex = 141
        Me.CheckShipper.Text = "Expéditeur"
        Me.CheckShipper.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckShipper.UseVisualStyleBackColor = True
        'CheckRecipient
        Me.CheckRecipient.AutoEllipsis = True
        Me.CheckRecipient.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckRecipient.Checked = True
        Me.CheckRecipient.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckRecipient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckRecipient.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckRecipient.Location = New System.Drawing.Point(7, 131)
        Me.CheckRecipient.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckRecipient.Name = "CheckRecipient"
        Me.CheckRecipient.Size = New System.Drawing.Size(174, 19)
        Me.CheckRecipient.TabIndex = 142
        Me.CheckRecipient.Text = "Destinataire"
        Me.CheckRecipient.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckRecipient.UseVisualStyleBackColor = True
        'CheckDelivry
        Me.CheckDelivry.AutoEllipsis = True
        Me.CheckDelivry.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDelivry.Checked = True
        Me.CheckDelivry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDelivry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDelivry.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDelivry.Location = New System.Drawing.Point(7, 174)
        Me.CheckDelivry.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDelivry.Name = "CheckDelivry"
        Me.CheckDelivry.Size = New System.Drawing.Size(174, 19)
        Me.CheckDelivry.TabIndex = 143
        Me.CheckDelivry.Text = "Livraison"
        Me.CheckDelivry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDelivry.UseVisualStyleBackColor = True
        'TextColShipper
        Me.TextColShipper.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColShipper.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColShipper.Location = New System.Drawing.Point(189, 88)
        Me.TextColShipper.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColShipper.MaxLength = 1
        Me.TextColShipper.Name = "TextColShipper"
        Me.TextColShipper.Size = New System.Drawing.Size(29, 19)
        Me.TextColShipper.TabIndex = 144
        Me.TextColShipper.Text = "B"
        Me.TextColShipper.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowShipper
        Me.TextRowShipper.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowShipper.Location = New System.Drawing.Point(222, 88)
        Me.TextRowShipper.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowShipper.MaxLength = 3
        Me.TextRowShipper.Name = "TextRowShipper"
        Me.TextRowShipper.Size = New System.Drawing.Size(29, 19)
        Me.TextRowShipper.TabIndex = 145
        Me.TextRowShipper.Text = "2"
        Me.TextRowShipper.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowRecipient
        Me.TextRowRecipient.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowRecipient.Location = New System.Drawing.Point(220, 131)
        Me.TextRowRecipient.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowRecipient.MaxLength = 3
        Me.TextRowRecipient.Name = "TextRowRecipient"
        Me.TextRowRecipient.Size = New System.Drawing.Size(29, 19)
        Me.TextRowRecipient.TabIndex = 147
        Me.TextRowRecipient.Text = "5"
        Me.TextRowRecipient.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColRecipient
        Me.TextColRecipient.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColRecipient.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColRecipient.Location = New System.Drawing.Point(187, 131)
        Me.TextColRecipient.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColRecipient.MaxLength = 1
        Me.TextColRecipient.Name = "TextColRecipient"
        Me.TextColRecipient.Size = New System.Drawing.Size(29, 19)
        Me.TextColRecipient.TabIndex = 146
        Me.TextColRecipient.Text = "C"
        Me.TextColRecipient.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowDelivry
        Me.TextRowDelivry.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowDelivry.Location = New System.Drawing.Point(220, 174)
        Me.TextRowDelivry.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowDelivry.MaxLength = 3
        Me.TextRowDelivry.Name = "TextRowDelivry"
        Me.TextRowDelivry.Size = New System.Drawing.Size(29, 19)
        Me.TextRowDelivry.TabIndex = 149
        Me.TextRowDelivry.Text = "12"
        Me.TextRowDelivry.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColDelivry
        Me.TextColDelivry.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColDelivry.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColDelivry.Location = New System.Drawing.Point(187, 174)
        Me.TextColDelivry.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColDelivry.MaxLength = 1
        Me.TextColDelivry.Name = "TextColDelivry"
        Me.TextColDelivry.Size = New System.Drawing.Size(29, 19)
        Me.TextColDelivry.TabIndex = 148
        Me.TextColDelivry.Text = "C"
        Me.TextColDelivry.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'ButtonSave
        Me.ButtonSave.AutoSize = True
        Me.ButtonSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSave.Image = My.Resources.Resources.save
        Me.ButtonSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonSave.Location = New System.Drawing.Point(100, 6)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(88, 31)
        Me.ButtonSave.TabIndex = 2
        Me.ButtonSave.Text = "Sauver..."
        Me.ButtonSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSave, "Enregistrer les valeurs dans un fichier...")
        'ButtonLoad
        Me.ButtonLoad.AutoSize = True
        Me.ButtonLoad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonLoad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonLoad.Image = My.Resources.Resources.List
        Me.ButtonLoad.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonLoad.Location = New System.Drawing.Point(6, 6)
        Me.ButtonLoad.Name = "ButtonLoad"
        Me.ButtonLoad.Size = New System.Drawing.Size(88, 31)
        Me.ButtonLoad.TabIndex = 1
        Me.ButtonLoad.Text = "Charger..."
        Me.ButtonLoad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLoad, "Charger les valeurs depuis un fichier...")
        'ButtonSelectDestination
        Me.ButtonSelectDestination.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectDestination.FlatAppearance.BorderSize = 0
        Me.ButtonSelectDestination.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonSelectDestination.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonSelectDestination.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectDestination.Image = My.Resources.Resources.Excelx16
        Me.ButtonSelectDestination.Location = New System.Drawing.Point(518, 226)
        Me.ButtonSelectDestination.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectDestination.Name = "ButtonSelectDestination"
        Me.ButtonSelectDestination.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectDestination.TabIndex = 205
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectDestination, "Sélection de la destination de la Facturation")
        Me.ButtonSelectDestination.UseVisualStyleBackColor = True
        'ButtonSelectTemplate
        Me.ButtonSelectTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSelectTemplate.FlatAppearance.BorderSize = 0
        Me.ButtonSelectTemplate.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonSelectTemplate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonSelectTemplate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonSelectTemplate.Image = My.Resources.Resources.Excelx16
        Me.ButtonSelectTemplate.Location = New System.Drawing.Point(518, 132)
        Me.ButtonSelectTemplate.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonSelectTemplate.Name = "ButtonSelectTemplate"
        Me.ButtonSelectTemplate.Size = New System.Drawing.Size(24, 24)
        Me.ButtonSelectTemplate.TabIndex = 23
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectTemplate, "Sélection d'un modèle de facturation")
        Me.ButtonSelectTemplate.UseVisualStyleBackColor = True
        'TextRowProductStart
        Me.TextRowProductStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowProductStart.Location = New System.Drawing.Point(232, 318)
        Me.TextRowProductStart.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowProductStart.MaxLength = 3
        Me.TextRowProductStart.Name = "TextRowProductStart"
        Me.TextRowProductStart.Size = New System.Drawing.Size(29, 19)
        Me.TextRowProductStart.TabIndex = 226
        Me.TextRowProductStart.Text = "7"
        Me.TextRowProductStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowDate
        Me.TextRowDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowDate.Location = New System.Drawing.Point(193, 88)
        Me.TextRowDate.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowDate.MaxLength = 3
        Me.TextRowDate.Name = "TextRowDate"
        Me.TextRowDate.Size = New System.Drawing.Size(29, 19)
        Me.TextRowDate.TabIndex = 187
        Me.TextRowDate.Text = "1"
        Me.TextRowDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColDate
        Me.TextColDate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColDate.Location = New System.Drawing.Point(160, 88)
        Me.TextColDate.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColDate.MaxLength = 1
        Me.TextColDate.Name = "TextColDate"
        Me.TextColDate.Size = New System.Drawing.Size(29, 19)
        Me.TextColDate.TabIndex = 186
        Me.TextColDate.Text = "B"
        Me.TextColDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowNumber
        Me.TextRowNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowNumber.Location = New System.Drawing.Point(193, 298)
        Me.TextRowNumber.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowNumber.MaxLength = 3
        Me.TextRowNumber.Name = "TextRowNumber"
        Me.TextRowNumber.Size = New System.Drawing.Size(29, 19)
        Me.TextRowNumber.TabIndex = 193
        Me.TextRowNumber.Text = "1"
        Me.TextRowNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColNumber
        Me.TextColNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColNumber.Location = New System.Drawing.Point(160, 298)
        Me.TextColNumber.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColNumber.MaxLength = 1
        Me.TextColNumber.Name = "TextColNumber"
        Me.TextColNumber.Size = New System.Drawing.Size(29, 19)
        Me.TextColNumber.TabIndex = 192
        Me.TextColNumber.Text = "F"
        Me.TextColNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowType
        Me.TextRowType.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowType.Location = New System.Drawing.Point(193, 195)
        Me.TextRowType.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowType.MaxLength = 3
        Me.TextRowType.Name = "TextRowType"
        Me.TextRowType.Size = New System.Drawing.Size(29, 19)
        Me.TextRowType.TabIndex = 196
        Me.TextRowType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColType
        Me.TextColType.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColType.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColType.Location = New System.Drawing.Point(160, 195)
        Me.TextColType.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColType.MaxLength = 1
        Me.TextColType.Name = "TextColType"
        Me.TextColType.Size = New System.Drawing.Size(29, 19)
        Me.TextColType.TabIndex = 195
        Me.TextColType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowTitle
        Me.TextRowTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowTitle.Location = New System.Drawing.Point(193, 228)
        Me.TextRowTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowTitle.MaxLength = 3
        Me.TextRowTitle.Name = "TextRowTitle"
        Me.TextRowTitle.Size = New System.Drawing.Size(29, 19)
        Me.TextRowTitle.TabIndex = 199
        Me.TextRowTitle.Text = "5"
        Me.TextRowTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColTitle
        Me.TextColTitle.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColTitle.Location = New System.Drawing.Point(160, 228)
        Me.TextColTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColTitle.MaxLength = 1
        Me.TextColTitle.Name = "TextColTitle"
        Me.TextColTitle.Size = New System.Drawing.Size(29, 19)
        Me.TextColTitle.TabIndex = 198
        Me.TextColTitle.Text = "E"
        Me.TextColTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowReference
        Me.TextRowReference.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowReference.Location = New System.Drawing.Point(193, 331)
        Me.TextRowReference.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowReference.MaxLength = 3
        Me.TextRowReference.Name = "TextRowReference"
        Me.TextRowReference.Size = New System.Drawing.Size(29, 19)
        Me.TextRowReference.TabIndex = 202
        Me.TextRowReference.Text = "1"
        Me.TextRowReference.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColReference
        Me.TextColReference.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColReference.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColReference.Location = New System.Drawing.Point(160, 330)
        Me.TextColReference.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColReference.MaxLength = 1
        Me.TextColReference.Name = "TextColReference"
        Me.TextColReference.Size = New System.Drawing.Size(29, 19)
        Me.TextColReference.TabIndex = 201
        Me.TextColReference.Text = "I"
        Me.TextColReference.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowNotes
        Me.TextRowNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowNotes.Location = New System.Drawing.Point(193, 123)
        Me.TextRowNotes.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowNotes.MaxLength = 3
        Me.TextRowNotes.Name = "TextRowNotes"
        Me.TextRowNotes.Size = New System.Drawing.Size(29, 19)
        Me.TextRowNotes.TabIndex = 205
        Me.TextRowNotes.Text = "26"
        Me.TextRowNotes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColNotes
        Me.TextColNotes.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColNotes.Location = New System.Drawing.Point(160, 123)
        Me.TextColNotes.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColNotes.MaxLength = 1
        Me.TextColNotes.Name = "TextColNotes"
        Me.TextColNotes.Size = New System.Drawing.Size(29, 19)
        Me.TextColNotes.TabIndex = 204
        Me.TextColNotes.Text = "B"
        Me.TextColNotes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowDeposit
        Me.TextRowDeposit.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowDeposit.Location = New System.Drawing.Point(204, 336)
        Me.TextRowDeposit.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowDeposit.MaxLength = 3
        Me.TextRowDeposit.Name = "TextRowDeposit"
        Me.TextRowDeposit.Size = New System.Drawing.Size(29, 19)
        Me.TextRowDeposit.TabIndex = 217
        Me.TextRowDeposit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColDeposit
        Me.TextColDeposit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColDeposit.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColDeposit.Location = New System.Drawing.Point(172, 336)
        Me.TextColDeposit.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColDeposit.MaxLength = 1
        Me.TextColDeposit.Name = "TextColDeposit"
        Me.TextColDeposit.Size = New System.Drawing.Size(29, 19)
        Me.TextColDeposit.TabIndex = 216
        Me.TextColDeposit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColProductRef
        Me.TextColProductRef.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColProductRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColProductRef.Location = New System.Drawing.Point(175, 75)
        Me.TextColProductRef.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColProductRef.MaxLength = 1
        Me.TextColProductRef.Name = "TextColProductRef"
        Me.TextColProductRef.Size = New System.Drawing.Size(29, 19)
        Me.TextColProductRef.TabIndex = 208
        Me.TextColProductRef.Text = "E"
        Me.TextColProductRef.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColProductDesignation
        Me.TextColProductDesignation.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColProductDesignation.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColProductDesignation.Location = New System.Drawing.Point(175, 122)
        Me.TextColProductDesignation.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColProductDesignation.MaxLength = 1
        Me.TextColProductDesignation.Name = "TextColProductDesignation"
        Me.TextColProductDesignation.Size = New System.Drawing.Size(29, 19)
        Me.TextColProductDesignation.TabIndex = 210
        Me.TextColProductDesignation.Text = "G"
        Me.TextColProductDesignation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColProductCode
        Me.TextColProductCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColProductCode.Location = New System.Drawing.Point(175, 98)
        Me.TextColProductCode.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColProductCode.MaxLength = 1
        Me.TextColProductCode.Name = "TextColProductCode"
        Me.TextColProductCode.Size = New System.Drawing.Size(29, 19)
        Me.TextColProductCode.TabIndex = 209
        Me.TextColProductCode.Text = "F"
        Me.TextColProductCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColProductPrice
        Me.TextColProductPrice.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColProductPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColProductPrice.Location = New System.Drawing.Point(175, 146)
        Me.TextColProductPrice.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColProductPrice.MaxLength = 1
        Me.TextColProductPrice.Name = "TextColProductPrice"
        Me.TextColProductPrice.Size = New System.Drawing.Size(29, 19)
        Me.TextColProductPrice.TabIndex = 211
        Me.TextColProductPrice.Text = "H"
        Me.TextColProductPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColProductQuantity
        Me.TextColProductQuantity.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColProductQuantity.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColProductQuantity.Location = New System.Drawing.Point(175, 170)
        Me.TextColProductQuantity.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColProductQuantity.MaxLength = 1
        Me.TextColProductQuantity.Name = "TextColProductQuantity"
        Me.TextColProductQuantity.Size = New System.Drawing.Size(29, 19)
        Me.TextColProductQuantity.TabIndex = 212
        Me.TextColProductQuantity.Text = "I"
        Me.TextColProductQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColProductDiscount
        Me.TextColProductDiscount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColProductDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColProductDiscount.Location = New System.Drawing.Point(170, 215)
        Me.TextColProductDiscount.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColProductDiscount.MaxLength = 1
        Me.TextColProductDiscount.Name = "TextColProductDiscount"
        Me.TextColProductDiscount.Size = New System.Drawing.Size(29, 19)
        Me.TextColProductDiscount.TabIndex = 213
        Me.TextColProductDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColProductTax
        Me.TextColProductTax.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColProductTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColProductTax.Location = New System.Drawing.Point(170, 238)
        Me.TextColProductTax.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColProductTax.MaxLength = 1
        Me.TextColProductTax.Name = "TextColProductTax"
        Me.TextColProductTax.Size = New System.Drawing.Size(29, 19)
        Me.TextColProductTax.TabIndex = 214
        Me.TextColProductTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColProductDescription
        Me.TextColProductDescription.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColProductDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColProductDescription.Location = New System.Drawing.Point(170, 262)
        Me.TextColProductDescription.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColProductDescription.MaxLength = 1
        Me.TextColProductDescription.Name = "TextColProductDescription"
        Me.TextColProductDescription.Size = New System.Drawing.Size(29, 19)
        Me.TextColProductDescription.TabIndex = 215
        Me.TextColProductDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowProductEnd
        Me.TextRowProductEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowProductEnd.Location = New System.Drawing.Point(232, 342)
        Me.TextRowProductEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowProductEnd.MaxLength = 3
        Me.TextRowProductEnd.Name = "TextRowProductEnd"
        Me.TextRowProductEnd.Size = New System.Drawing.Size(29, 19)
        Me.TextRowProductEnd.TabIndex = 228
        Me.TextRowProductEnd.Text = "31"
        Me.TextRowProductEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColCost
        Me.TextColCost.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColCost.Location = New System.Drawing.Point(172, 294)
        Me.TextColCost.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColCost.MaxLength = 1
        Me.TextColCost.Name = "TextColCost"
        Me.TextColCost.Size = New System.Drawing.Size(29, 19)
        Me.TextColCost.TabIndex = 230
        Me.TextColCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowCost
        Me.TextRowCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowCost.Location = New System.Drawing.Point(204, 294)
        Me.TextRowCost.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowCost.MaxLength = 3
        Me.TextRowCost.Name = "TextRowCost"
        Me.TextRowCost.Size = New System.Drawing.Size(29, 19)
        Me.TextRowCost.TabIndex = 231
        Me.TextRowCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColDelivryCost
        Me.TextColDelivryCost.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColDelivryCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColDelivryCost.Location = New System.Drawing.Point(172, 214)
        Me.TextColDelivryCost.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColDelivryCost.MaxLength = 1
        Me.TextColDelivryCost.Name = "TextColDelivryCost"
        Me.TextColDelivryCost.Size = New System.Drawing.Size(29, 19)
        Me.TextColDelivryCost.TabIndex = 233
        Me.TextColDelivryCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowDelivryCost
        Me.TextRowDelivryCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowDelivryCost.Location = New System.Drawing.Point(204, 214)
        Me.TextRowDelivryCost.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowDelivryCost.MaxLength = 3
        Me.TextRowDelivryCost.Name = "TextRowDelivryCost"
        Me.TextRowDelivryCost.Size = New System.Drawing.Size(29, 19)
        Me.TextRowDelivryCost.TabIndex = 234
        Me.TextRowDelivryCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColInsurrance
        Me.TextColInsurrance.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColInsurrance.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColInsurrance.Location = New System.Drawing.Point(172, 176)
        Me.TextColInsurrance.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColInsurrance.MaxLength = 1
        Me.TextColInsurrance.Name = "TextColInsurrance"
        Me.TextColInsurrance.Size = New System.Drawing.Size(29, 19)
        Me.TextColInsurrance.TabIndex = 236
        Me.TextColInsurrance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowInsurrance
        Me.TextRowInsurrance.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowInsurrance.Location = New System.Drawing.Point(204, 176)
        Me.TextRowInsurrance.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowInsurrance.MaxLength = 3
        Me.TextRowInsurrance.Name = "TextRowInsurrance"
        Me.TextRowInsurrance.Size = New System.Drawing.Size(29, 19)
        Me.TextRowInsurrance.TabIndex = 237
        Me.TextRowInsurrance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColVAT1
        Me.TextColVAT1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColVAT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColVAT1.Location = New System.Drawing.Point(172, 74)
        Me.TextColVAT1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColVAT1.MaxLength = 1
        Me.TextColVAT1.Name = "TextColVAT1"
        Me.TextColVAT1.Size = New System.Drawing.Size(29, 19)
        Me.TextColVAT1.TabIndex = 239
        Me.TextColVAT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowVAT1
        Me.TextRowVAT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowVAT1.Location = New System.Drawing.Point(204, 74)
        Me.TextRowVAT1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowVAT1.MaxLength = 3
        Me.TextRowVAT1.Name = "TextRowVAT1"
        Me.TextRowVAT1.Size = New System.Drawing.Size(29, 19)
        Me.TextRowVAT1.TabIndex = 240
        Me.TextRowVAT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColVAT2
        Me.TextColVAT2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColVAT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColVAT2.Location = New System.Drawing.Point(172, 98)
        Me.TextColVAT2.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColVAT2.MaxLength = 1
        Me.TextColVAT2.Name = "TextColVAT2"
        Me.TextColVAT2.Size = New System.Drawing.Size(29, 19)
        Me.TextColVAT2.TabIndex = 242
        Me.TextColVAT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowVAT2
        Me.TextRowVAT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowVAT2.Location = New System.Drawing.Point(204, 98)
        Me.TextRowVAT2.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowVAT2.MaxLength = 3
        Me.TextRowVAT2.Name = "TextRowVAT2"
        Me.TextRowVAT2.Size = New System.Drawing.Size(29, 19)
        Me.TextRowVAT2.TabIndex = 243
        Me.TextRowVAT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColVAT3
        Me.TextColVAT3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColVAT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColVAT3.Location = New System.Drawing.Point(172, 122)
        Me.TextColVAT3.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColVAT3.MaxLength = 1
        Me.TextColVAT3.Name = "TextColVAT3"
        Me.TextColVAT3.Size = New System.Drawing.Size(29, 19)
        Me.TextColVAT3.TabIndex = 245
        Me.TextColVAT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowVAT3
        Me.TextRowVAT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowVAT3.Location = New System.Drawing.Point(204, 122)
        Me.TextRowVAT3.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowVAT3.MaxLength = 3
        Me.TextRowVAT3.Name = "TextRowVAT3"
        Me.TextRowVAT3.Size = New System.Drawing.Size(29, 19)
        Me.TextRowVAT3.TabIndex = 246
        Me.TextRowVAT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextColDelivryTax
        Me.TextColDelivryTax.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextColDelivryTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextColDelivryTax.Location = New System.Drawing.Point(172, 237)
        Me.TextColDelivryTax.Margin = New System.Windows.Forms.Padding(2)
        Me.TextColDelivryTax.MaxLength = 1
        Me.TextColDelivryTax.Name = "TextColDelivryTax"
        Me.TextColDelivryTax.Size = New System.Drawing.Size(29, 19)
        Me.TextColDelivryTax.TabIndex = 248
        Me.TextColDelivryTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'TextRowDelivryTax
        Me.TextRowDelivryTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRowDelivryTax.Location = New System.Drawing.Point(204, 237)
        Me.TextRowDelivryTax.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRowDelivryTax.MaxLength = 3
        Me.TextRowDelivryTax.Name = "TextRowDelivryTax"
        Me.TextRowDelivryTax.Size = New System.Drawing.Size(29, 19)
        Me.TextRowDelivryTax.TabIndex = 249
        Me.TextRowDelivryTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'LabelFileTemplate
        Me.LabelFileTemplate.AutoEllipsis = True
        Me.LabelFileTemplate.BackColor = System.Drawing.SystemColors.Window
        Me.LabelFileTemplate.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelFileTemplate.Location = New System.Drawing.Point(3, 360)
        Me.LabelFileTemplate.Name = "LabelFileTemplate"
        Me.LabelFileTemplate.Size = New System.Drawing.Size(548, 18)
        Me.LabelFileTemplate.TabIndex = 211
        'CheckDate
        Me.CheckDate.AutoEllipsis = True
        Me.CheckDate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDate.Checked = True
        Me.CheckDate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDate.Location = New System.Drawing.Point(7, 88)
        Me.CheckDate.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDate.Name = "CheckDate"
        Me.CheckDate.Size = New System.Drawing.Size(149, 19)
        Me.CheckDate.TabIndex = 185
        Me.CheckDate.Text = "Date"
        Me.CheckDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDate.UseVisualStyleBackColor = True
        'CheckNumber
        Me.CheckNumber.AutoEllipsis = True
        Me.CheckNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckNumber.Checked = True
        Me.CheckNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckNumber.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckNumber.Location = New System.Drawing.Point(6, 298)
        Me.CheckNumber.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckNumber.Name = "CheckNumber"
        Me.CheckNumber.Size = New System.Drawing.Size(150, 19)
        Me.CheckNumber.TabIndex = 191
        Me.CheckNumber.Text = "Numéro"
        Me.CheckNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckNumber.UseVisualStyleBackColor = True
        'CheckType
        Me.CheckType.AutoEllipsis = True
        Me.CheckType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckType.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckType.Location = New System.Drawing.Point(6, 195)
        Me.CheckType.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckType.Name = "CheckType"
        Me.CheckType.Size = New System.Drawing.Size(150, 19)
        Me.CheckType.TabIndex = 194
        Me.CheckType.Text = "Type"
        Me.CheckType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckType.UseVisualStyleBackColor = True
        'CheckTitle
        Me.CheckTitle.AutoEllipsis = True
        Me.CheckTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckTitle.Checked = True
        Me.CheckTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckTitle.Location = New System.Drawing.Point(6, 228)
        Me.CheckTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckTitle.Name = "CheckTitle"
        Me.CheckTitle.Size = New System.Drawing.Size(150, 19)
        Me.CheckTitle.TabIndex = 197
        Me.CheckTitle.Text = "Titre"
        Me.CheckTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckTitle.UseVisualStyleBackColor = True
        'CheckReference
        Me.CheckReference.AutoEllipsis = True
        Me.CheckReference.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckReference.Checked = True
        Me.CheckReference.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckReference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckReference.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckReference.Location = New System.Drawing.Point(6, 331)
        Me.CheckReference.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckReference.Name = "CheckReference"
        Me.CheckReference.Size = New System.Drawing.Size(150, 19)
        Me.CheckReference.TabIndex = 200
        Me.CheckReference.Text = "Référence"
        Me.CheckReference.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckReference.UseVisualStyleBackColor = True
        'LabelDestination
        Me.LabelDestination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDestination.AutoEllipsis = True
        Me.LabelDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDestination.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelDestination.Location = New System.Drawing.Point(11, 206)
        Me.LabelDestination.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDestination.Name = "LabelDestination"
        Me.LabelDestination.Size = New System.Drawing.Size(499, 18)
        Me.LabelDestination.TabIndex = 203
        Me.LabelDestination.Text = "Destination du résultat Microsoft Excel"
        Me.LabelDestination.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CheckStartProduct
        Me.CheckStartProduct.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckStartProduct.AutoEllipsis = True
        Me.CheckStartProduct.Checked = True
        Me.CheckStartProduct.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckStartProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckStartProduct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckStartProduct.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckStartProduct.Location = New System.Drawing.Point(267, 319)
        Me.CheckStartProduct.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckStartProduct.Name = "CheckStartProduct"
        Me.CheckStartProduct.Size = New System.Drawing.Size(281, 19)
        Me.CheckStartProduct.TabIndex = 225
        Me.CheckStartProduct.Text = "Ligne de Départ de la Liste"
        Me.CheckStartProduct.UseVisualStyleBackColor = True
        'LabelStep3InfoStep2
        Me.LabelStep3InfoStep2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStep3InfoStep2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep3InfoStep2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep3InfoStep2.Image = My.Resources.Resources.num2_x24
        Me.LabelStep3InfoStep2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep3InfoStep2.Location = New System.Drawing.Point(210, 207)
        Me.LabelStep3InfoStep2.Name = "LabelStep3InfoStep2"
        Me.LabelStep3InfoStep2.Size = New System.Drawing.Size(334, 81)
        Me.LabelStep3InfoStep2.TabIndex = 229
        Me.LabelStep3InfoStep2.Text = "Les Colonnes Secondaires peuvent compléter les informations affichées pour chaque" & _
    " ligne Produits et Services."
        Me.LabelStep3InfoStep2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'LabelStep3InfoStep1
        Me.LabelStep3InfoStep1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStep3InfoStep1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep3InfoStep1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep3InfoStep1.Image = My.Resources.Resources.num1_x24
        Me.LabelStep3InfoStep1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep3InfoStep1.Location = New System.Drawing.Point(212, 90)
        Me.LabelStep3InfoStep1.Name = "LabelStep3InfoStep1"
        Me.LabelStep3InfoStep1.Size = New System.Drawing.Size(332, 85)
        Me.LabelStep3InfoStep1.TabIndex = 217
        Me.LabelStep3InfoStep1.Text = "Les Principales Colonnes désignent les entêtes de la liste des Produits et Servic" & _
    "es de la Facturation."
        Me.LabelStep3InfoStep1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'CheckEndProduct
        Me.CheckEndProduct.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckEndProduct.AutoEllipsis = True
        Me.CheckEndProduct.Checked = True
        Me.CheckEndProduct.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckEndProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckEndProduct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckEndProduct.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckEndProduct.Location = New System.Drawing.Point(267, 343)
        Me.CheckEndProduct.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckEndProduct.Name = "CheckEndProduct"
        Me.CheckEndProduct.Size = New System.Drawing.Size(281, 19)
        Me.CheckEndProduct.TabIndex = 227
        Me.CheckEndProduct.Text = "Ligne d'Arrêt"
        Me.CheckEndProduct.UseVisualStyleBackColor = True
        'CheckColProductDescription
        Me.CheckColProductDescription.AutoEllipsis = True
        Me.CheckColProductDescription.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckColProductDescription.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductDescription.Location = New System.Drawing.Point(7, 262)
        Me.CheckColProductDescription.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckColProductDescription.Name = "CheckColProductDescription"
        Me.CheckColProductDescription.Size = New System.Drawing.Size(159, 19)
        Me.CheckColProductDescription.TabIndex = 224
        Me.CheckColProductDescription.Text = "Autre description"
        Me.CheckColProductDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductDescription.UseVisualStyleBackColor = True
        'CheckColProductTax
        Me.CheckColProductTax.AutoEllipsis = True
        Me.CheckColProductTax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckColProductTax.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductTax.Location = New System.Drawing.Point(7, 238)
        Me.CheckColProductTax.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckColProductTax.Name = "CheckColProductTax"
        Me.CheckColProductTax.Size = New System.Drawing.Size(159, 19)
        Me.CheckColProductTax.TabIndex = 222
        Me.CheckColProductTax.Text = "Taxe Unitaire"
        Me.CheckColProductTax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductTax.UseVisualStyleBackColor = True
        'CheckColProductDiscount
        Me.CheckColProductDiscount.AutoEllipsis = True
        Me.CheckColProductDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckColProductDiscount.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductDiscount.Location = New System.Drawing.Point(7, 215)
        Me.CheckColProductDiscount.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckColProductDiscount.Name = "CheckColProductDiscount"
        Me.CheckColProductDiscount.Size = New System.Drawing.Size(159, 19)
        Me.CheckColProductDiscount.TabIndex = 220
        Me.CheckColProductDiscount.Text = "Remise Unitaire"
        Me.CheckColProductDiscount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductDiscount.UseVisualStyleBackColor = True
        'CheckColProductQuantity
        Me.CheckColProductQuantity.AutoEllipsis = True
        Me.CheckColProductQuantity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductQuantity.Checked = True
        Me.CheckColProductQuantity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckColProductQuantity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckColProductQuantity.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductQuantity.Location = New System.Drawing.Point(7, 170)
        Me.CheckColProductQuantity.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckColProductQuantity.Name = "CheckColProductQuantity"
        Me.CheckColProductQuantity.Size = New System.Drawing.Size(159, 19)
        Me.CheckColProductQuantity.TabIndex = 218
        Me.CheckColProductQuantity.Text = "Quantité"
        Me.CheckColProductQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductQuantity.UseVisualStyleBackColor = True
        'CheckColProductPrice
        Me.CheckColProductPrice.AutoEllipsis = True
        Me.CheckColProductPrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductPrice.Checked = True
        Me.CheckColProductPrice.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckColProductPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckColProductPrice.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductPrice.Location = New System.Drawing.Point(7, 146)
        Me.CheckColProductPrice.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckColProductPrice.Name = "CheckColProductPrice"
        Me.CheckColProductPrice.Size = New System.Drawing.Size(159, 19)
        Me.CheckColProductPrice.TabIndex = 216
        Me.CheckColProductPrice.Text = "Prix Unitaire"
        Me.CheckColProductPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductPrice.UseVisualStyleBackColor = True
        'CheckColProductCode
        Me.CheckColProductCode.AutoEllipsis = True
        Me.CheckColProductCode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductCode.Checked = True
        Me.CheckColProductCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckColProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckColProductCode.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductCode.Location = New System.Drawing.Point(7, 98)
        Me.CheckColProductCode.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckColProductCode.Name = "CheckColProductCode"
        Me.CheckColProductCode.Size = New System.Drawing.Size(159, 19)
        Me.CheckColProductCode.TabIndex = 214
        Me.CheckColProductCode.Text = "Code"
        Me.CheckColProductCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductCode.UseVisualStyleBackColor = True
        'CheckColProductDesignation
        Me.CheckColProductDesignation.AutoEllipsis = True
        Me.CheckColProductDesignation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductDesignation.Checked = True
        Me.CheckColProductDesignation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckColProductDesignation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckColProductDesignation.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductDesignation.Location = New System.Drawing.Point(7, 122)
        Me.CheckColProductDesignation.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckColProductDesignation.Name = "CheckColProductDesignation"
        Me.CheckColProductDesignation.Size = New System.Drawing.Size(159, 19)
        Me.CheckColProductDesignation.TabIndex = 212
        Me.CheckColProductDesignation.Text = "Désignation"
        Me.CheckColProductDesignation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductDesignation.UseVisualStyleBackColor = True
        'CheckColProductRef
        Me.CheckColProductRef.AutoEllipsis = True
        Me.CheckColProductRef.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductRef.Checked = True
        Me.CheckColProductRef.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckColProductRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckColProductRef.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductRef.Location = New System.Drawing.Point(7, 75)
        Me.CheckColProductRef.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckColProductRef.Name = "CheckColProductRef"
        Me.CheckColProductRef.Size = New System.Drawing.Size(159, 19)
        Me.CheckColProductRef.TabIndex = 210
        Me.CheckColProductRef.Text = "Référence"
        Me.CheckColProductRef.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckColProductRef.UseVisualStyleBackColor = True
        'CheckInsurrance
        Me.CheckInsurrance.AutoEllipsis = True
        Me.CheckInsurrance.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckInsurrance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckInsurrance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckInsurrance.Location = New System.Drawing.Point(9, 177)
        Me.CheckInsurrance.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckInsurrance.Name = "CheckInsurrance"
        Me.CheckInsurrance.Size = New System.Drawing.Size(159, 19)
        Me.CheckInsurrance.TabIndex = 235
        Me.CheckInsurrance.Text = "Assurance"
        Me.CheckInsurrance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckInsurrance.UseVisualStyleBackColor = True
        'CheckDelivryCost
        Me.CheckDelivryCost.AutoEllipsis = True
        Me.CheckDelivryCost.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDelivryCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDelivryCost.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDelivryCost.Location = New System.Drawing.Point(9, 215)
        Me.CheckDelivryCost.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDelivryCost.Name = "CheckDelivryCost"
        Me.CheckDelivryCost.Size = New System.Drawing.Size(159, 19)
        Me.CheckDelivryCost.TabIndex = 232
        Me.CheckDelivryCost.Text = "Frais de livraison"
        Me.CheckDelivryCost.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDelivryCost.UseVisualStyleBackColor = True
        'CheckCost
        Me.CheckCost.AutoEllipsis = True
        Me.CheckCost.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckCost.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckCost.Location = New System.Drawing.Point(9, 295)
        Me.CheckCost.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckCost.Name = "CheckCost"
        Me.CheckCost.Size = New System.Drawing.Size(159, 19)
        Me.CheckCost.TabIndex = 229
        Me.CheckCost.Text = "Frais autre service"
        Me.CheckCost.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckCost.UseVisualStyleBackColor = True
        'CheckDeposit
        Me.CheckDeposit.AutoEllipsis = True
        Me.CheckDeposit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDeposit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDeposit.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDeposit.Location = New System.Drawing.Point(9, 337)
        Me.CheckDeposit.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDeposit.Name = "CheckDeposit"
        Me.CheckDeposit.Size = New System.Drawing.Size(159, 19)
        Me.CheckDeposit.TabIndex = 207
        Me.CheckDeposit.Text = "Arrhes versées"
        Me.CheckDeposit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDeposit.UseVisualStyleBackColor = True
        'CheckNotes
        Me.CheckNotes.AutoEllipsis = True
        Me.CheckNotes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckNotes.Checked = True
        Me.CheckNotes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckNotes.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckNotes.Location = New System.Drawing.Point(7, 123)
        Me.CheckNotes.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckNotes.Name = "CheckNotes"
        Me.CheckNotes.Size = New System.Drawing.Size(149, 19)
        Me.CheckNotes.TabIndex = 203
        Me.CheckNotes.Text = "Informations"
        Me.CheckNotes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckNotes.UseVisualStyleBackColor = True
        'TableLayoutPanel1
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonSave, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonLoad, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(14, 314)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(3)
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(194, 43)
        Me.TableLayoutPanel1.TabIndex = 210
        'CheckVAT3
        Me.CheckVAT3.AutoEllipsis = True
        Me.CheckVAT3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckVAT3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckVAT3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckVAT3.Location = New System.Drawing.Point(9, 123)
        Me.CheckVAT3.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckVAT3.Name = "CheckVAT3"
        Me.CheckVAT3.Size = New System.Drawing.Size(159, 19)
        Me.CheckVAT3.TabIndex = 244
        Me.CheckVAT3.Text = "Taxe spécifique #3"
        Me.CheckVAT3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckVAT3.UseVisualStyleBackColor = True
        'CheckVAT2
        Me.CheckVAT2.AutoEllipsis = True
        Me.CheckVAT2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckVAT2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckVAT2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckVAT2.Location = New System.Drawing.Point(9, 99)
        Me.CheckVAT2.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckVAT2.Name = "CheckVAT2"
        Me.CheckVAT2.Size = New System.Drawing.Size(159, 19)
        Me.CheckVAT2.TabIndex = 241
        Me.CheckVAT2.Text = "Taxe spécifique #2"
        Me.CheckVAT2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckVAT2.UseVisualStyleBackColor = True
        'CheckVAT1
        Me.CheckVAT1.AutoEllipsis = True
        Me.CheckVAT1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckVAT1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckVAT1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckVAT1.Location = New System.Drawing.Point(9, 75)
        Me.CheckVAT1.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckVAT1.Name = "CheckVAT1"
        Me.CheckVAT1.Size = New System.Drawing.Size(159, 19)
        Me.CheckVAT1.TabIndex = 238
        Me.CheckVAT1.Text = "Taxe spécifique #1"
        Me.CheckVAT1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckVAT1.UseVisualStyleBackColor = True
        'TextTemplateFile
        Me.TextTemplateFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextTemplateFile.AutoEllipsis = True
        Me.TextTemplateFile.BackColor = System.Drawing.SystemColors.Window
        Me.TextTemplateFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextTemplateFile.Location = New System.Drawing.Point(11, 136)
        Me.TextTemplateFile.Name = "TextTemplateFile"
        Me.TextTemplateFile.Size = New System.Drawing.Size(499, 20)
        Me.TextTemplateFile.TabIndex = 217
        Me.TextTemplateFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TextDestinationFile
        Me.TextDestinationFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDestinationFile.AutoEllipsis = True
        Me.TextDestinationFile.BackColor = System.Drawing.SystemColors.Window
        Me.TextDestinationFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TextDestinationFile.Location = New System.Drawing.Point(11, 230)
        Me.TextDestinationFile.Name = "TextDestinationFile"
        Me.TextDestinationFile.Size = New System.Drawing.Size(499, 20)
        Me.TextDestinationFile.TabIndex = 218
        Me.TextDestinationFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CheckDelivryTax
        Me.CheckDelivryTax.AutoEllipsis = True
        Me.CheckDelivryTax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDelivryTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDelivryTax.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDelivryTax.Location = New System.Drawing.Point(9, 238)
        Me.CheckDelivryTax.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDelivryTax.Name = "CheckDelivryTax"
        Me.CheckDelivryTax.Size = New System.Drawing.Size(159, 19)
        Me.CheckDelivryTax.TabIndex = 247
        Me.CheckDelivryTax.Text = "Taxe de livraison"
        Me.CheckDelivryTax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckDelivryTax.UseVisualStyleBackColor = True
        'TabStepExcel
        Me.TabStepExcel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabStepExcel.Controls.Add(Me.TabFile)
        Me.TabStepExcel.Controls.Add(Me.TabStep1)
        Me.TabStepExcel.Controls.Add(Me.TabStep2)
        Me.TabStepExcel.Controls.Add(Me.TabPage3)
        Me.TabStepExcel.Controls.Add(Me.TabPage4)
        Me.TabStepExcel.ImageList = Me.ImageListStep
        Me.TabStepExcel.Location = New System.Drawing.Point(3, 3)
        Me.TabStepExcel.Name = "TabStepExcel"
        Me.TabStepExcel.SelectedIndex = 0
        Me.TabStepExcel.Size = New System.Drawing.Size(562, 416)
        Me.TabStepExcel.TabIndex = 222
        'TabFile
        Me.TabFile.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TabFile.Controls.Add(Me.CheckConvertToPdf)
        Me.TabFile.Controls.Add(Me.LabelInfoLoadSave)
        Me.TabFile.Controls.Add(Me.LabelInfoExcelDestination)
        Me.TabFile.Controls.Add(Me.LabelInfoExcelTemplate)
        Me.TabFile.Controls.Add(Me.LabelTemplateInvoice)
        Me.TabFile.Controls.Add(Me.TextTemplateFile)
        Me.TabFile.Controls.Add(Me.ButtonSelectTemplate)
        Me.TabFile.Controls.Add(Me.LabelDestination)
        Me.TabFile.Controls.Add(Me.LabelExcel)
        Me.TabFile.Controls.Add(Me.TextDestinationFile)
        Me.TabFile.Controls.Add(Me.LabelFileTemplate)
        Me.TabFile.Controls.Add(Me.ButtonSelectDestination)
        Me.TabFile.Controls.Add(Me.TableLayoutPanel1)
        Me.TabFile.ImageKey = "File"
        Me.TabFile.Location = New System.Drawing.Point(4, 31)
        Me.TabFile.Name = "TabFile"
        Me.TabFile.Padding = New System.Windows.Forms.Padding(3)
        Me.TabFile.Size = New System.Drawing.Size(554, 381)
        Me.TabFile.TabIndex = 4
        'LabelInfoLoadSave
        Me.LabelInfoLoadSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelInfoLoadSave.AutoEllipsis = True
        Me.LabelInfoLoadSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInfoLoadSave.ForeColor = System.Drawing.SystemColors.Highlight
        Me.LabelInfoLoadSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelInfoLoadSave.Location = New System.Drawing.Point(228, 314)
        Me.LabelInfoLoadSave.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelInfoLoadSave.Name = "LabelInfoLoadSave"
        Me.LabelInfoLoadSave.Size = New System.Drawing.Size(314, 43)
        Me.LabelInfoLoadSave.TabIndex = 221
        Me.LabelInfoLoadSave.Text = "Ouvrir et Sauvegarder dans un fichier la configuration de l'assistant (4 étapes :" & _
    " choix, colonne, ligne, template, destination) au regard d'un Modèle MS Excel pa" & _
    "rticulier."
        Me.LabelInfoLoadSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LabelInfoExcelDestination
        Me.LabelInfoExcelDestination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelInfoExcelDestination.AutoEllipsis = True
        Me.LabelInfoExcelDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInfoExcelDestination.ForeColor = System.Drawing.SystemColors.Highlight
        Me.LabelInfoExcelDestination.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelInfoExcelDestination.Location = New System.Drawing.Point(11, 252)
        Me.LabelInfoExcelDestination.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelInfoExcelDestination.Name = "LabelInfoExcelDestination"
        Me.LabelInfoExcelDestination.Size = New System.Drawing.Size(528, 18)
        Me.LabelInfoExcelDestination.TabIndex = 220
        Me.LabelInfoExcelDestination.Text = "Indique la destination d'enregistrement, suite à la création d'une facturation bâ" & _
    "tie sur le Modèle MS Excel."
        Me.LabelInfoExcelDestination.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LabelInfoExcelTemplate
        Me.LabelInfoExcelTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelInfoExcelTemplate.AutoEllipsis = True
        Me.LabelInfoExcelTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInfoExcelTemplate.ForeColor = System.Drawing.SystemColors.Highlight
        Me.LabelInfoExcelTemplate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelInfoExcelTemplate.Location = New System.Drawing.Point(11, 156)
        Me.LabelInfoExcelTemplate.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelInfoExcelTemplate.Name = "LabelInfoExcelTemplate"
        Me.LabelInfoExcelTemplate.Size = New System.Drawing.Size(528, 18)
        Me.LabelInfoExcelTemplate.TabIndex = 219
        Me.LabelInfoExcelTemplate.Text = "Ce fichier Excel sert de référence pour créer la facturation finale dans un autre" & _
    " fichier."
        Me.LabelInfoExcelTemplate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabStep1
        Me.TabStep1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TabStep1.Controls.Add(Me.LabelStep1InfoStep3)
        Me.TabStep1.Controls.Add(Me.LabelStep1InfoStep2)
        Me.TabStep1.Controls.Add(Me.LabelStep1InfoStep1)
        Me.TabStep1.Controls.Add(Me.LabelStep1Title)
        Me.TabStep1.Controls.Add(Me.TextRowNotes)
        Me.TabStep1.Controls.Add(Me.TextColNotes)
        Me.TabStep1.Controls.Add(Me.TextColDate)
        Me.TabStep1.Controls.Add(Me.CheckNotes)
        Me.TabStep1.Controls.Add(Me.CheckDate)
        Me.TabStep1.Controls.Add(Me.TextRowReference)
        Me.TabStep1.Controls.Add(Me.TextRowDate)
        Me.TabStep1.Controls.Add(Me.TextColReference)
        Me.TabStep1.Controls.Add(Me.CheckNumber)
        Me.TabStep1.Controls.Add(Me.CheckReference)
        Me.TabStep1.Controls.Add(Me.TextColNumber)
        Me.TabStep1.Controls.Add(Me.TextRowTitle)
        Me.TabStep1.Controls.Add(Me.TextRowNumber)
        Me.TabStep1.Controls.Add(Me.TextColTitle)
        Me.TabStep1.Controls.Add(Me.CheckType)
        Me.TabStep1.Controls.Add(Me.CheckTitle)
        Me.TabStep1.Controls.Add(Me.TextColType)
        Me.TabStep1.Controls.Add(Me.TextRowType)
        Me.TabStep1.ImageKey = "Step1"
        Me.TabStep1.Location = New System.Drawing.Point(4, 31)
        Me.TabStep1.Name = "TabStep1"
        Me.TabStep1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabStep1.Size = New System.Drawing.Size(554, 381)
        Me.TabStep1.TabIndex = 0
        'LabelStep1InfoStep3
        Me.LabelStep1InfoStep3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStep1InfoStep3.AutoEllipsis = True
        Me.LabelStep1InfoStep3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep1InfoStep3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep1InfoStep3.Image = My.Resources.Resources.num3_x24
        Me.LabelStep1InfoStep3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep1InfoStep3.Location = New System.Drawing.Point(239, 286)
        Me.LabelStep1InfoStep3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelStep1InfoStep3.Name = "LabelStep1InfoStep3"
        Me.LabelStep1InfoStep3.Size = New System.Drawing.Size(310, 73)
        Me.LabelStep1InfoStep3.TabIndex = 233
        Me.LabelStep1InfoStep3.Text = "Décochez les Informations que vous ne souhaitez voir apparaitre dans le Facturati" & _
    "on finalisée."
        Me.LabelStep1InfoStep3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'LabelStep1InfoStep2
        Me.LabelStep1InfoStep2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStep1InfoStep2.AutoEllipsis = True
        Me.LabelStep1InfoStep2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep1InfoStep2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep1InfoStep2.Image = My.Resources.Resources.num2_x24
        Me.LabelStep1InfoStep2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep1InfoStep2.Location = New System.Drawing.Point(239, 183)
        Me.LabelStep1InfoStep2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelStep1InfoStep2.Name = "LabelStep1InfoStep2"
        Me.LabelStep1InfoStep2.Size = New System.Drawing.Size(310, 82)
        Me.LabelStep1InfoStep2.TabIndex = 232
        Me.LabelStep1InfoStep2.Text = "Repérez la Cellule dans le fichier MS Excel (Modèle) et saisissez sa localisation " & _
    "via sa Colonne et sa Ligne."
        Me.LabelStep1InfoStep2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'LabelStep1InfoStep1
        Me.LabelStep1InfoStep1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStep1InfoStep1.AutoEllipsis = True
        Me.LabelStep1InfoStep1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep1InfoStep1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep1InfoStep1.Image = My.Resources.Resources.num1_x24
        Me.LabelStep1InfoStep1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep1InfoStep1.Location = New System.Drawing.Point(239, 68)
        Me.LabelStep1InfoStep1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelStep1InfoStep1.Name = "LabelStep1InfoStep1"
        Me.LabelStep1InfoStep1.Size = New System.Drawing.Size(310, 95)
        Me.LabelStep1InfoStep1.TabIndex = 231
        Me.LabelStep1InfoStep1.Text = "Chaque information est repérée dans le Modèle MS Excel par une Cellule. Chaque Ce" & _
    "llule est repérée et désignée par une Colonne (Lettre A à Z) et une Ligne (Chiffr" & _
    "e supérieur à 1)."
        Me.LabelStep1InfoStep1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'LabelStep1Title
        Me.LabelStep1Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelStep1Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep1Title.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelStep1Title.Image = CType(resources.GetObject("LabelStep1Title.Image"), System.Drawing.Image)
        Me.LabelStep1Title.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelStep1Title.Location = New System.Drawing.Point(3, 3)
        Me.LabelStep1Title.Name = "LabelStep1Title"
        Me.LabelStep1Title.Size = New System.Drawing.Size(548, 60)
        Me.LabelStep1Title.TabIndex = 230
        Me.LabelStep1Title.Text = "Positions Colonne/Ligne des Informations Principales"
        Me.LabelStep1Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabStep2
        Me.TabStep2.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TabStep2.Controls.Add(Me.LabelStep2Info)
        Me.TabStep2.Controls.Add(Me.TextRowDelivry)
        Me.TabStep2.Controls.Add(Me.LabelStep2Title)
        Me.TabStep2.Controls.Add(Me.TextColDelivry)
        Me.TabStep2.Controls.Add(Me.CheckRecipient)
        Me.TabStep2.Controls.Add(Me.CheckDelivry)
        Me.TabStep2.Controls.Add(Me.TextRowRecipient)
        Me.TabStep2.Controls.Add(Me.CheckShipper)
        Me.TabStep2.Controls.Add(Me.TextColRecipient)
        Me.TabStep2.Controls.Add(Me.TextColShipper)
        Me.TabStep2.Controls.Add(Me.TextRowShipper)
        Me.TabStep2.ImageKey = "Step2"
        Me.TabStep2.Location = New System.Drawing.Point(4, 31)
        Me.TabStep2.Name = "TabStep2"
        Me.TabStep2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabStep2.Size = New System.Drawing.Size(554, 381)
        Me.TabStep2.TabIndex = 1
        'LabelStep2Info
        Me.LabelStep2Info.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStep2Info.AutoEllipsis = True
        Me.LabelStep2Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep2Info.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep2Info.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep2Info.Location = New System.Drawing.Point(267, 82)
        Me.LabelStep2Info.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelStep2Info.Name = "LabelStep2Info"
        Me.LabelStep2Info.Size = New System.Drawing.Size(267, 111)
        Me.LabelStep2Info.TabIndex = 232
        Me.LabelStep2Info.Text = "Désignation des Cellules pour la réception des Adresses"
        Me.LabelStep2Info.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'LabelStep2Title
        Me.LabelStep2Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelStep2Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep2Title.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelStep2Title.Image = CType(resources.GetObject("LabelStep2Title.Image"), System.Drawing.Image)
        Me.LabelStep2Title.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelStep2Title.Location = New System.Drawing.Point(3, 3)
        Me.LabelStep2Title.Name = "LabelStep2Title"
        Me.LabelStep2Title.Size = New System.Drawing.Size(548, 60)
        Me.LabelStep2Title.TabIndex = 231
        Me.LabelStep2Title.Text = "Positions Colonne/Ligne des Adresses de Facturation "
        Me.LabelStep2Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabPage3
        Me.TabPage3.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TabPage3.Controls.Add(Me.LabelStep3InfoStep3)
        Me.TabPage3.Controls.Add(Me.CheckEndProduct)
        Me.TabPage3.Controls.Add(Me.LabelStep3InfoStep2)
        Me.TabPage3.Controls.Add(Me.TextRowProductEnd)
        Me.TabPage3.Controls.Add(Me.LabelStep3Title)
        Me.TabPage3.Controls.Add(Me.TextRowProductStart)
        Me.TabPage3.Controls.Add(Me.TextColProductDescription)
        Me.TabPage3.Controls.Add(Me.CheckStartProduct)
        Me.TabPage3.Controls.Add(Me.LabelStep3InfoStep1)
        Me.TabPage3.Controls.Add(Me.CheckColProductRef)
        Me.TabPage3.Controls.Add(Me.CheckColProductDescription)
        Me.TabPage3.Controls.Add(Me.TextColProductRef)
        Me.TabPage3.Controls.Add(Me.TextColProductTax)
        Me.TabPage3.Controls.Add(Me.CheckColProductDesignation)
        Me.TabPage3.Controls.Add(Me.CheckColProductTax)
        Me.TabPage3.Controls.Add(Me.TextColProductDesignation)
        Me.TabPage3.Controls.Add(Me.TextColProductDiscount)
        Me.TabPage3.Controls.Add(Me.CheckColProductCode)
        Me.TabPage3.Controls.Add(Me.TextColProductCode)
        Me.TabPage3.Controls.Add(Me.CheckColProductDiscount)
        Me.TabPage3.Controls.Add(Me.CheckColProductPrice)
        Me.TabPage3.Controls.Add(Me.TextColProductPrice)
        Me.TabPage3.Controls.Add(Me.CheckColProductQuantity)
        Me.TabPage3.Controls.Add(Me.TextColProductQuantity)
        Me.TabPage3.ImageKey = "Step3"
        Me.TabPage3.Location = New System.Drawing.Point(4, 31)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(554, 381)
        Me.TabPage3.TabIndex = 2
        'LabelStep3InfoStep3
        Me.LabelStep3InfoStep3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep3InfoStep3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep3InfoStep3.Image = My.Resources.Resources.num3_x24
        Me.LabelStep3InfoStep3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep3InfoStep3.Location = New System.Drawing.Point(6, 300)
        Me.LabelStep3InfoStep3.Name = "LabelStep3InfoStep3"
        Me.LabelStep3InfoStep3.Size = New System.Drawing.Size(221, 63)
        Me.LabelStep3InfoStep3.TabIndex = 233
        Me.LabelStep3InfoStep3.Text = "Départ et Fin d'affichage du contenu facturé."
        Me.LabelStep3InfoStep3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'LabelStep3Title
        Me.LabelStep3Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelStep3Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep3Title.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelStep3Title.Image = CType(resources.GetObject("LabelStep3Title.Image"), System.Drawing.Image)
        Me.LabelStep3Title.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelStep3Title.Location = New System.Drawing.Point(3, 3)
        Me.LabelStep3Title.Name = "LabelStep3Title"
        Me.LabelStep3Title.Size = New System.Drawing.Size(548, 60)
        Me.LabelStep3Title.TabIndex = 232
        Me.LabelStep3Title.Text = " Colonnes et Lignes des Produits et Services "
        Me.LabelStep3Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabPage4
        Me.TabPage4.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TabPage4.Controls.Add(Me.LabelStep4InfoStep3)
        Me.TabPage4.Controls.Add(Me.LabelStep4InfoStep2)
        Me.TabPage4.Controls.Add(Me.LabelStep4InfoStep1)
        Me.TabPage4.Controls.Add(Me.TextRowDeposit)
        Me.TabPage4.Controls.Add(Me.CheckDelivryTax)
        Me.TabPage4.Controls.Add(Me.TextColDeposit)
        Me.TabPage4.Controls.Add(Me.LabelStep4Title)
        Me.TabPage4.Controls.Add(Me.CheckDeposit)
        Me.TabPage4.Controls.Add(Me.TextColDelivryTax)
        Me.TabPage4.Controls.Add(Me.TextRowCost)
        Me.TabPage4.Controls.Add(Me.TextColVAT2)
        Me.TabPage4.Controls.Add(Me.TextColCost)
        Me.TabPage4.Controls.Add(Me.TextRowDelivryTax)
        Me.TabPage4.Controls.Add(Me.CheckCost)
        Me.TabPage4.Controls.Add(Me.TextRowVAT1)
        Me.TabPage4.Controls.Add(Me.CheckInsurrance)
        Me.TabPage4.Controls.Add(Me.TextColInsurrance)
        Me.TabPage4.Controls.Add(Me.CheckDelivryCost)
        Me.TabPage4.Controls.Add(Me.CheckVAT3)
        Me.TabPage4.Controls.Add(Me.TextColDelivryCost)
        Me.TabPage4.Controls.Add(Me.TextColVAT1)
        Me.TabPage4.Controls.Add(Me.TextRowInsurrance)
        Me.TabPage4.Controls.Add(Me.TextRowDelivryCost)
        Me.TabPage4.Controls.Add(Me.TextColVAT3)
        Me.TabPage4.Controls.Add(Me.CheckVAT1)
        Me.TabPage4.Controls.Add(Me.TextRowVAT3)
        Me.TabPage4.Controls.Add(Me.TextRowVAT2)
        Me.TabPage4.Controls.Add(Me.CheckVAT2)
        Me.TabPage4.ImageKey = "Step4"
        Me.TabPage4.Location = New System.Drawing.Point(4, 31)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(554, 381)
        Me.TabPage4.TabIndex = 3
        'LabelStep4InfoStep3
        Me.LabelStep4InfoStep3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStep4InfoStep3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep4InfoStep3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep4InfoStep3.Image = My.Resources.Resources.num3_x24
        Me.LabelStep4InfoStep3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep4InfoStep3.Location = New System.Drawing.Point(238, 283)
        Me.LabelStep4InfoStep3.Name = "LabelStep4InfoStep3"
        Me.LabelStep4InfoStep3.Size = New System.Drawing.Size(305, 70)
        Me.LabelStep4InfoStep3.TabIndex = 252
        Me.LabelStep4InfoStep3.Text = "Des frais annexes et un versement préalables à ajouter au document final ?"
        Me.LabelStep4InfoStep3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'LabelStep4InfoStep2
        Me.LabelStep4InfoStep2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStep4InfoStep2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep4InfoStep2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep4InfoStep2.Image = My.Resources.Resources.num2_x24
        Me.LabelStep4InfoStep2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep4InfoStep2.Location = New System.Drawing.Point(241, 173)
        Me.LabelStep4InfoStep2.Name = "LabelStep4InfoStep2"
        Me.LabelStep4InfoStep2.Size = New System.Drawing.Size(303, 81)
        Me.LabelStep4InfoStep2.TabIndex = 251
        Me.LabelStep4InfoStep2.Text = "Une assurance et une livraison facturée prise en compte par le Modèle MS Excel ?"
        Me.LabelStep4InfoStep2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'LabelStep4InfoStep1
        Me.LabelStep4InfoStep1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStep4InfoStep1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep4InfoStep1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelStep4InfoStep1.Image = My.Resources.Resources.num1_x24
        Me.LabelStep4InfoStep1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelStep4InfoStep1.Location = New System.Drawing.Point(238, 77)
        Me.LabelStep4InfoStep1.Name = "LabelStep4InfoStep1"
        Me.LabelStep4InfoStep1.Size = New System.Drawing.Size(305, 64)
        Me.LabelStep4InfoStep1.TabIndex = 250
        Me.LabelStep4InfoStep1.Text = "Est-ce qu'il y a des taxes particulières et globales à ajouter à la Facturation ?"
        Me.LabelStep4InfoStep1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        'LabelStep4Title
        Me.LabelStep4Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelStep4Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStep4Title.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelStep4Title.Image = CType(resources.GetObject("LabelStep4Title.Image"), System.Drawing.Image)
        Me.LabelStep4Title.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelStep4Title.Location = New System.Drawing.Point(3, 3)
        Me.LabelStep4Title.Name = "LabelStep4Title"
        Me.LabelStep4Title.Size = New System.Drawing.Size(548, 60)
        Me.LabelStep4Title.TabIndex = 233
        Me.LabelStep4Title.Text = " Positions des Compléments "
        Me.LabelStep4Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ImageListStep
        Me.ImageListStep.ImageStream = CType(resources.GetObject("ImageListStep.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListStep.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListStep.Images.SetKeyName(0, "File")
        Me.ImageListStep.Images.SetKeyName(1, "Step1")
        Me.ImageListStep.Images.SetKeyName(2, "Step2")
        Me.ImageListStep.Images.SetKeyName(3, "Step3")
        Me.ImageListStep.Images.SetKeyName(4, "Step4")
        'CheckConvertToPdf
        Me.CheckConvertToPdf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckConvertToPdf.Location = New System.Drawing.Point(14, 273)
        Me.CheckConvertToPdf.Name = "CheckConvertToPdf"
        Me.CheckConvertToPdf.Size = New System.Drawing.Size(528, 18)
        Me.CheckConvertToPdf.TabIndex = 222
        Me.CheckConvertToPdf.Text = "Convertion automatique au format PDF, du fichier Excel résultant de la création de" & _
    " la Facturation."
        Me.CheckConvertToPdf.UseVisualStyleBackColor = True
        'InvoiceTemplate
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(569, 467)
        Me.Controls.Add(Me.TabStepExcel)
        Me.Controls.Add(Me.TableLayoutCommand)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(585, 505)
        Me.MinimizeBox = False
        Me.Name = InfoLabel
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "Exporter une Facturation dans MS Excel"
        Me.TableLayoutCommand.ResumeLayout(False)
        Me.TableLayoutCommand.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabStepExcel.ResumeLayout(False)
        Me.TabFile.ResumeLayout(False)
        Me.TabStep1.ResumeLayout(False)
        Me.TabStep1.PerformLayout()
        Me.TabStep2.ResumeLayout(False)
        Me.TabStep2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
