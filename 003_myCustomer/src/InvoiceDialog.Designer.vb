Partial Class InvoiceDialog
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceDialog))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextID = New System.Windows.Forms.TextBox()
        Me.TextSpecialTaxLabel1 = New System.Windows.Forms.TextBox()
        Me.TextSpecialTaxLabel2 = New System.Windows.Forms.TextBox()
        Me.TextSpecialTaxLabel3 = New System.Windows.Forms.TextBox()
        Me.TextAmountSpecialTax = New System.Windows.Forms.TextBox()
        Me.TextSpecialTaxAmount = New System.Windows.Forms.TextBox()
        Me.GroupSum = New System.Windows.Forms.GroupBox()
        Me.LabelDiscountList = New System.Windows.Forms.Label()
        Me.TextDiscountList = New System.Windows.Forms.TextBox()
        Me.TextTaxList = New System.Windows.Forms.TextBox()
        Me.TextTotalList = New System.Windows.Forms.TextBox()
        Me.TextQuantityList = New System.Windows.Forms.TextBox()
        Me.LabelTaxList = New System.Windows.Forms.Label()
        Me.LabelQuantityList = New System.Windows.Forms.Label()
        Me.LabelAmountNoTax = New System.Windows.Forms.Label()
        Me.TextDelivryCostTotal = New System.Windows.Forms.TextBox()
        Me.TextInsuranceTotal = New System.Windows.Forms.TextBox()
        Me.CheckPersonal = New System.Windows.Forms.CheckBox()
        Me.ButtonAddHistoRecipient = New System.Windows.Forms.CheckBox()
        Me.PictureLogo = New System.Windows.Forms.PictureBox()
        Me.ContextMenuPhoto = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuLogoLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLogoClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonTaxSetDefault = New System.Windows.Forms.Button()
        Me.ButtonCreateID = New System.Windows.Forms.Button()
        Me.TextDelivryTaxLabel = New System.Windows.Forms.TextBox()
        Me.LabelAmountTax = New System.Windows.Forms.Label()
        Me.LabelRef = New System.Windows.Forms.Label()
        Me.TextRef = New System.Windows.Forms.TextBox()
        Me.CheckDiscountNoTax = New System.Windows.Forms.CheckBox()
        Me.TextDiscountNoTaxPercent = New System.Windows.Forms.TextBox()
        Me.LabelTotalTotal = New System.Windows.Forms.Label()
        Me.TextTotalTotal = New System.Windows.Forms.TextBox()
        Me.LabelDiscountTotaResult = New System.Windows.Forms.Label()
        Me.TextDiscountTotalResult = New System.Windows.Forms.TextBox()
        Me.CheckDiscountTotal = New System.Windows.Forms.CheckBox()
        Me.TextDiscountTotalAmount = New System.Windows.Forms.TextBox()
        Me.LabelDiscountTotal = New System.Windows.Forms.Label()
        Me.TextDiscountTotalPercent = New System.Windows.Forms.TextBox()
        Me.TextDiscountNoTaxAmount = New System.Windows.Forms.TextBox()
        Me.DateTimeBilling = New System.Windows.Forms.DateTimePicker()
        Me.LabelTotal = New System.Windows.Forms.Label()
        Me.TextTotal = New System.Windows.Forms.TextBox()
        Me.LabelDiscountNoTaxResult = New System.Windows.Forms.Label()
        Me.TextDiscountNoTaxResult = New System.Windows.Forms.TextBox()
        Me.LabelDiscountNoTax = New System.Windows.Forms.Label()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.TextTitle = New System.Windows.Forms.TextBox()
        Me.LabelID = New System.Windows.Forms.Label()
        Me.LabelDateBilling = New System.Windows.Forms.Label()
        Me.TabInvoiceDetails = New System.Windows.Forms.TabControl()
        Me.TabPageAdress = New System.Windows.Forms.TabPage()
        Me.TabRecipientDelivry = New System.Windows.Forms.TabControl()
        Me.LabelRecipient = New System.Windows.Forms.TabPage()
        Me.PanelRecipient = New System.Windows.Forms.Panel()
        Me.SetRecipient = New System.Windows.Forms.ListView()
        Me.ToolRecipient = New System.Windows.Forms.ToolStrip()
        Me.ButtonRecipientCompany = New System.Windows.Forms.ToolStripButton()
        Me.ButtonRecipientContact = New System.Windows.Forms.ToolStripButton()
        Me.ButtonRecipientRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolRecipientSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonRecipientPhone = New System.Windows.Forms.ToolStripButton()
        Me.ButtonRecipientEmail = New System.Windows.Forms.ToolStripButton()
        Me.ToolRecipientContent = New System.Windows.Forms.ToolStrip()
        Me.ButtonRecipientEdit = New System.Windows.Forms.ToolStripButton()
        Me.ButtonRecipientDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolRecipientContentSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonRecipientClear = New System.Windows.Forms.ToolStripButton()
        Me.LabelDelivry = New System.Windows.Forms.TabPage()
        Me.PanelDelivry = New System.Windows.Forms.Panel()
        Me.SetDelivry = New System.Windows.Forms.ListView()
        Me.ToolDelivry = New System.Windows.Forms.ToolStrip()
        Me.ButtonDelivryCompany = New System.Windows.Forms.ToolStripButton()
        Me.ButtonDelivryContact = New System.Windows.Forms.ToolStripButton()
        Me.ButtonDelivryRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolDelivrySeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonDelivryPhone = New System.Windows.Forms.ToolStripButton()
        Me.ButtonDelivryEmail = New System.Windows.Forms.ToolStripButton()
        Me.ToolDelivryContent = New System.Windows.Forms.ToolStrip()
        Me.ButtonDelivryEdit = New System.Windows.Forms.ToolStripButton()
        Me.ButtonDelivryDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolDelivryContentSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonDelivryClear = New System.Windows.Forms.ToolStripButton()
        Me.CheckDelivry = New System.Windows.Forms.CheckBox()
        Me.PanelShipper = New System.Windows.Forms.Panel()
        Me.SetShipper = New System.Windows.Forms.ListView()
        Me.ToolShipper = New System.Windows.Forms.ToolStrip()
        Me.ButtonShipperCompany = New System.Windows.Forms.ToolStripButton()
        Me.ButtonShipperContact = New System.Windows.Forms.ToolStripButton()
        Me.ButtonShipperRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolShipperSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonShipperPhone = New System.Windows.Forms.ToolStripButton()
        Me.ButtonShipperEmail = New System.Windows.Forms.ToolStripButton()
        Me.ToolShipperContent = New System.Windows.Forms.ToolStrip()
        Me.LabelShipper = New System.Windows.Forms.ToolStripLabel()
        Me.ButtonShipperEdit = New System.Windows.Forms.ToolStripButton()
        Me.ButtonShipperDelete = New System.Windows.Forms.ToolStripButton()
        Me.ButtonShipperSetDefault = New System.Windows.Forms.ToolStripButton()
        Me.ToolShipperContentSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonShipperClear = New System.Windows.Forms.ToolStripButton()
        Me.TabPageType = New System.Windows.Forms.TabPage()
        Me.DataGridCustom = New System.Windows.Forms.DataGridView()
        Me.ToolBarNotes = New System.Windows.Forms.ToolStrip()
        Me.ToolNotesLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolNotesFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolNotesSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolNotesSetDefault = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarCustom = New System.Windows.Forms.ToolStrip()
        Me.ToolCustomProLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolCustomClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomProSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCustomSetDefault = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomDefaultValue = New System.Windows.Forms.ToolStripButton()
        Me.TextInformation = New System.Windows.Forms.TextBox()
        Me.TabPageProduct = New System.Windows.Forms.TabPage()
        Me.DataGridProductService = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateCreated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateChanged = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InternalRef = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelProduct = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Code = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Price = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Discount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Category = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CategoryList = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolProductService = New System.Windows.Forms.ToolStrip()
        Me.ToolLabelAction = New System.Windows.Forms.ToolStripLabel()
        Me.ToolProductServiceLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolProductServiceSelect = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorProductService1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductServiceAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductServiceChange = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductServiceDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductServiceDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductCount = New System.Windows.Forms.ToolStripLabel()
        Me.ToolProductServiceClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorProductService3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductServiceExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductServiceImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorProductService4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductServiceCategory = New System.Windows.Forms.ToolStripButton()
        Me.ToolSeparatorProductService5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductServiceSetDefault = New System.Windows.Forms.ToolStripButton()
        Me.TabPageTax = New System.Windows.Forms.TabPage()
        Me.GroupOtherCost = New System.Windows.Forms.GroupBox()
        Me.TextDelivryAmountTax = New System.Windows.Forms.TextBox()
        Me.CheckDelivryTax = New System.Windows.Forms.CheckBox()
        Me.TextDelivryTaxPercent = New System.Windows.Forms.TextBox()
        Me.PictureBoxDeposit = New System.Windows.Forms.PictureBox()
        Me.PictureBoxOtherCost = New System.Windows.Forms.PictureBox()
        Me.TextDeposit = New System.Windows.Forms.TextBox()
        Me.PictureBoxInsurance = New System.Windows.Forms.PictureBox()
        Me.TextOtherCost = New System.Windows.Forms.TextBox()
        Me.PictureBoxDelivry = New System.Windows.Forms.PictureBox()
        Me.LabelDelivryCost = New System.Windows.Forms.Label()
        Me.LabelInsurance = New System.Windows.Forms.Label()
        Me.TextDepositTotal = New System.Windows.Forms.TextBox()
        Me.TextOtherCostTotal = New System.Windows.Forms.TextBox()
        Me.CheckDeposit = New System.Windows.Forms.CheckBox()
        Me.TextDepositAmount = New System.Windows.Forms.TextBox()
        Me.TextDepositPercent = New System.Windows.Forms.TextBox()
        Me.CheckOtherCost = New System.Windows.Forms.CheckBox()
        Me.TextOtherCostAmount = New System.Windows.Forms.TextBox()
        Me.TextOtherCostPercent = New System.Windows.Forms.TextBox()
        Me.CheckDelivryCost = New System.Windows.Forms.CheckBox()
        Me.TextDelivryCostAmount = New System.Windows.Forms.TextBox()
        Me.TextDelivryCostPercent = New System.Windows.Forms.TextBox()
        Me.CheckInsurance = New System.Windows.Forms.CheckBox()
        Me.TextInsuranceAmount = New System.Windows.Forms.TextBox()
        Me.TextInsurancePercent = New System.Windows.Forms.TextBox()
        Me.GroupSpecialTax = New System.Windows.Forms.GroupBox()
        Me.PictureBoxSpecialTax = New System.Windows.Forms.PictureBox()
        Me.CheckSpecialTaxOver = New System.Windows.Forms.CheckBox()
        Me.TextSpecialTaxAmount3 = New System.Windows.Forms.TextBox()
        Me.TextSpecialTaxAmount1 = New System.Windows.Forms.TextBox()
        Me.TextSpecialTaxAmount2 = New System.Windows.Forms.TextBox()
        Me.CheckSpecialTax3 = New System.Windows.Forms.CheckBox()
        Me.TextSpecialTax3 = New System.Windows.Forms.TextBox()
        Me.CheckSpecialTax2 = New System.Windows.Forms.CheckBox()
        Me.TextSpecialTax2 = New System.Windows.Forms.TextBox()
        Me.CheckSpecialTax1 = New System.Windows.Forms.CheckBox()
        Me.TextSpecialTax1 = New System.Windows.Forms.TextBox()
        Me.TabPageNote = New System.Windows.Forms.TabPage()
        Me.TextPrivateNotes = New System.Windows.Forms.TextBox()
        Me.ToolBarPrivate = New System.Windows.Forms.ToolStrip()
        Me.ToolBarPrivateLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolBarPrivateFile = New System.Windows.Forms.ToolStripButton()
        Me.ImageListTab = New System.Windows.Forms.ImageList(Me.components)
        Me.CheckReminder = New System.Windows.Forms.CheckBox()
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolBarCommand = New System.Windows.Forms.ToolStrip()
        Me.Cancel_Button = New System.Windows.Forms.ToolStripButton()
        Me.OK_Button = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarCommandSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolBarInvoice = New System.Windows.Forms.ToolStrip()
        Me.LabelCategory = New System.Windows.Forms.ToolStripLabel()
        Me.ListInvoiceCategory = New System.Windows.Forms.ToolStripComboBox()
        Me.ButtonCategory = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarInvoiceSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LabelInvoiceType = New System.Windows.Forms.ToolStripLabel()
        Me.ListInvoiceType = New System.Windows.Forms.ToolStripComboBox()
        Me.LabelInvoiceStatus = New System.Windows.Forms.ToolStripLabel()
        Me.ListInvoiceStatus = New System.Windows.Forms.ToolStripComboBox()
        Me.ValueDateChange = New System.Windows.Forms.ToolStripLabel()
        Me.ToolBarInvoiceSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ValueDateCreate = New System.Windows.Forms.ToolStripLabel()
        Me.ToolBarInvoiceSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonSetDefault = New System.Windows.Forms.ToolStripButton()
        Me.ColCustomLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCustomInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupSum.SuspendLayout()
        CType(Me.PictureLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuPhoto.SuspendLayout()
        Me.TabInvoiceDetails.SuspendLayout()
        Me.TabPageAdress.SuspendLayout()
        Me.TabRecipientDelivry.SuspendLayout()
        Me.LabelRecipient.SuspendLayout()
        Me.PanelRecipient.SuspendLayout()
        Me.ToolRecipient.SuspendLayout()
        Me.ToolRecipientContent.SuspendLayout()
        Me.LabelDelivry.SuspendLayout()
        Me.PanelDelivry.SuspendLayout()
        Me.ToolDelivry.SuspendLayout()
        Me.ToolDelivryContent.SuspendLayout()
        Me.PanelShipper.SuspendLayout()
        Me.ToolShipper.SuspendLayout()
        Me.ToolShipperContent.SuspendLayout()
        Me.TabPageType.SuspendLayout()
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBarNotes.SuspendLayout()
        Me.ToolBarCustom.SuspendLayout()
        Me.TabPageProduct.SuspendLayout()
        CType(Me.DataGridProductService, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolProductService.SuspendLayout()
        Me.TabPageTax.SuspendLayout()
        Me.GroupOtherCost.SuspendLayout()
        CType(Me.PictureBoxDeposit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxOtherCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxInsurance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxDelivry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupSpecialTax.SuspendLayout()
        CType(Me.PictureBoxSpecialTax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageNote.SuspendLayout()
        Me.ToolBarPrivate.SuspendLayout()
        Me.StatusInfobar.SuspendLayout()
        Me.ToolBarCommand.SuspendLayout()
        Me.ToolBarInvoice.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextID
        '
        Me.TextID.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextID.Location = New System.Drawing.Point(204, 53)
        Me.TextID.Margin = New System.Windows.Forms.Padding(2)
        Me.TextID.Name = "TextID"
        Me.TextID.Size = New System.Drawing.Size(147, 19)
        Me.TextID.TabIndex = 131
        Me.ToolTipLanguage.SetToolTip(Me.TextID, "Identification de la Facturation")
        '
        'TextSpecialTaxLabel1
        '
        Me.TextSpecialTaxLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTaxLabel1.Enabled = False
        Me.TextSpecialTaxLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTaxLabel1.Location = New System.Drawing.Point(14, 26)
        Me.TextSpecialTaxLabel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTaxLabel1.Name = "TextSpecialTaxLabel1"
        Me.TextSpecialTaxLabel1.Size = New System.Drawing.Size(323, 19)
        Me.TextSpecialTaxLabel1.TabIndex = 170
        Me.TextSpecialTaxLabel1.Text = "Taxe n°1"
        Me.TextSpecialTaxLabel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipLanguage.SetToolTip(Me.TextSpecialTaxLabel1, "Label Taxe 1")
        '
        'TextSpecialTaxLabel2
        '
        Me.TextSpecialTaxLabel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTaxLabel2.Enabled = False
        Me.TextSpecialTaxLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTaxLabel2.Location = New System.Drawing.Point(14, 49)
        Me.TextSpecialTaxLabel2.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTaxLabel2.Name = "TextSpecialTaxLabel2"
        Me.TextSpecialTaxLabel2.Size = New System.Drawing.Size(323, 19)
        Me.TextSpecialTaxLabel2.TabIndex = 171
        Me.TextSpecialTaxLabel2.Text = "Taxe n°2"
        Me.TextSpecialTaxLabel2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipLanguage.SetToolTip(Me.TextSpecialTaxLabel2, "Label Taxe 2")
        '
        'TextSpecialTaxLabel3
        '
        Me.TextSpecialTaxLabel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTaxLabel3.Enabled = False
        Me.TextSpecialTaxLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTaxLabel3.Location = New System.Drawing.Point(14, 72)
        Me.TextSpecialTaxLabel3.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTaxLabel3.Name = "TextSpecialTaxLabel3"
        Me.TextSpecialTaxLabel3.Size = New System.Drawing.Size(323, 19)
        Me.TextSpecialTaxLabel3.TabIndex = 174
        Me.TextSpecialTaxLabel3.Text = "Taxe n°3"
        Me.TextSpecialTaxLabel3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipLanguage.SetToolTip(Me.TextSpecialTaxLabel3, "Label Taxe 3")
        '
        'TextAmountSpecialTax
        '
        Me.TextAmountSpecialTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextAmountSpecialTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextAmountSpecialTax.Location = New System.Drawing.Point(278, 373)
        Me.TextAmountSpecialTax.Margin = New System.Windows.Forms.Padding(2)
        Me.TextAmountSpecialTax.Name = "TextAmountSpecialTax"
        Me.TextAmountSpecialTax.ReadOnly = True
        Me.TextAmountSpecialTax.Size = New System.Drawing.Size(98, 19)
        Me.TextAmountSpecialTax.TabIndex = 171
        Me.TextAmountSpecialTax.Text = "0,00"
        Me.TextAmountSpecialTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipLanguage.SetToolTip(Me.TextAmountSpecialTax, "Rappel de la somme des montants des taxes sépcifiques")
        '
        'TextSpecialTaxAmount
        '
        Me.TextSpecialTaxAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTaxAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTaxAmount.Location = New System.Drawing.Point(424, 101)
        Me.TextSpecialTaxAmount.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTaxAmount.Name = "TextSpecialTaxAmount"
        Me.TextSpecialTaxAmount.ReadOnly = True
        Me.TextSpecialTaxAmount.Size = New System.Drawing.Size(100, 19)
        Me.TextSpecialTaxAmount.TabIndex = 175
        Me.TextSpecialTaxAmount.Text = "0,00"
        Me.TextSpecialTaxAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipLanguage.SetToolTip(Me.TextSpecialTaxAmount, "Somme des montants des taxes sépcifiques")
        '
        'GroupSum
        '
        Me.GroupSum.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupSum.Controls.Add(Me.LabelDiscountList)
        Me.GroupSum.Controls.Add(Me.TextDiscountList)
        Me.GroupSum.Controls.Add(Me.TextTaxList)
        Me.GroupSum.Controls.Add(Me.TextTotalList)
        Me.GroupSum.Controls.Add(Me.TextQuantityList)
        Me.GroupSum.Controls.Add(Me.LabelTaxList)
        Me.GroupSum.Controls.Add(Me.LabelQuantityList)
        Me.GroupSum.Controls.Add(Me.LabelAmountNoTax)
        Me.GroupSum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupSum.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupSum.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GroupSum.Location = New System.Drawing.Point(63, 229)
        Me.GroupSum.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupSum.Name = "GroupSum"
        Me.GroupSum.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupSum.Size = New System.Drawing.Size(313, 82)
        Me.GroupSum.TabIndex = 183
        Me.GroupSum.TabStop = False
        Me.GroupSum.Text = " Sommes Produit && Service "
        Me.ToolTipLanguage.SetToolTip(Me.GroupSum, "Cumul des valeurs de la liste des Produits/Services ")
        '
        'LabelDiscountList
        '
        Me.LabelDiscountList.AutoEllipsis = True
        Me.LabelDiscountList.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDiscountList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDiscountList.Location = New System.Drawing.Point(106, 17)
        Me.LabelDiscountList.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDiscountList.Name = "LabelDiscountList"
        Me.LabelDiscountList.Size = New System.Drawing.Size(97, 15)
        Me.LabelDiscountList.TabIndex = 184
        Me.LabelDiscountList.Text = "Remises"
        '
        'TextDiscountList
        '
        Me.TextDiscountList.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDiscountList.Location = New System.Drawing.Point(106, 34)
        Me.TextDiscountList.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDiscountList.Name = "TextDiscountList"
        Me.TextDiscountList.ReadOnly = True
        Me.TextDiscountList.Size = New System.Drawing.Size(98, 19)
        Me.TextDiscountList.TabIndex = 183
        Me.TextDiscountList.Text = "0,00"
        Me.TextDiscountList.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextTaxList
        '
        Me.TextTaxList.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextTaxList.Location = New System.Drawing.Point(206, 34)
        Me.TextTaxList.Margin = New System.Windows.Forms.Padding(2)
        Me.TextTaxList.Name = "TextTaxList"
        Me.TextTaxList.ReadOnly = True
        Me.TextTaxList.Size = New System.Drawing.Size(98, 19)
        Me.TextTaxList.TabIndex = 181
        Me.TextTaxList.Text = "0,00"
        Me.TextTaxList.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextTotalList
        '
        Me.TextTotalList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextTotalList.Location = New System.Drawing.Point(206, 55)
        Me.TextTotalList.Margin = New System.Windows.Forms.Padding(2)
        Me.TextTotalList.Name = "TextTotalList"
        Me.TextTotalList.ReadOnly = True
        Me.TextTotalList.Size = New System.Drawing.Size(98, 20)
        Me.TextTotalList.TabIndex = 140
        Me.TextTotalList.Text = "0,00"
        Me.TextTotalList.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextQuantityList
        '
        Me.TextQuantityList.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextQuantityList.Location = New System.Drawing.Point(27, 34)
        Me.TextQuantityList.Margin = New System.Windows.Forms.Padding(2)
        Me.TextQuantityList.Name = "TextQuantityList"
        Me.TextQuantityList.ReadOnly = True
        Me.TextQuantityList.Size = New System.Drawing.Size(78, 19)
        Me.TextQuantityList.TabIndex = 142
        Me.TextQuantityList.Text = "0"
        Me.TextQuantityList.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelTaxList
        '
        Me.LabelTaxList.AutoEllipsis = True
        Me.LabelTaxList.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTaxList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelTaxList.Location = New System.Drawing.Point(206, 17)
        Me.LabelTaxList.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTaxList.Name = "LabelTaxList"
        Me.LabelTaxList.Size = New System.Drawing.Size(94, 15)
        Me.LabelTaxList.TabIndex = 182
        Me.LabelTaxList.Text = "Taxes"
        '
        'LabelQuantityList
        '
        Me.LabelQuantityList.AutoEllipsis = True
        Me.LabelQuantityList.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelQuantityList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelQuantityList.Location = New System.Drawing.Point(27, 17)
        Me.LabelQuantityList.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelQuantityList.Name = "LabelQuantityList"
        Me.LabelQuantityList.Size = New System.Drawing.Size(75, 15)
        Me.LabelQuantityList.TabIndex = 143
        Me.LabelQuantityList.Text = "Quantités"
        '
        'LabelAmountNoTax
        '
        Me.LabelAmountNoTax.AutoEllipsis = True
        Me.LabelAmountNoTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAmountNoTax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelAmountNoTax.Location = New System.Drawing.Point(7, 57)
        Me.LabelAmountNoTax.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelAmountNoTax.Name = "LabelAmountNoTax"
        Me.LabelAmountNoTax.Size = New System.Drawing.Size(195, 15)
        Me.LabelAmountNoTax.TabIndex = 141
        Me.LabelAmountNoTax.Text = "Totaux HT Produit && Service"
        Me.LabelAmountNoTax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextDelivryCostTotal
        '
        Me.TextDelivryCostTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDelivryCostTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDelivryCostTotal.Location = New System.Drawing.Point(403, 116)
        Me.TextDelivryCostTotal.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDelivryCostTotal.Name = "TextDelivryCostTotal"
        Me.TextDelivryCostTotal.ReadOnly = True
        Me.TextDelivryCostTotal.Size = New System.Drawing.Size(120, 19)
        Me.TextDelivryCostTotal.TabIndex = 188
        Me.TextDelivryCostTotal.Text = "0,00"
        Me.TextDelivryCostTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipLanguage.SetToolTip(Me.TextDelivryCostTotal, "Somme Livraison")
        '
        'TextInsuranceTotal
        '
        Me.TextInsuranceTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextInsuranceTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextInsuranceTotal.Location = New System.Drawing.Point(404, 42)
        Me.TextInsuranceTotal.Margin = New System.Windows.Forms.Padding(2)
        Me.TextInsuranceTotal.Name = "TextInsuranceTotal"
        Me.TextInsuranceTotal.ReadOnly = True
        Me.TextInsuranceTotal.Size = New System.Drawing.Size(120, 19)
        Me.TextInsuranceTotal.TabIndex = 186
        Me.TextInsuranceTotal.Text = "0,00"
        Me.TextInsuranceTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipLanguage.SetToolTip(Me.TextInsuranceTotal, "Somme Assurance")
        '
        'CheckPersonal
        '
        Me.CheckPersonal.AutoEllipsis = True
        Me.CheckPersonal.Location = New System.Drawing.Point(204, 122)
        Me.CheckPersonal.Name = "CheckPersonal"
        Me.CheckPersonal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckPersonal.Size = New System.Drawing.Size(135, 17)
        Me.CheckPersonal.TabIndex = 138
        Me.CheckPersonal.Text = "Privé"
        Me.ToolTipLanguage.SetToolTip(Me.CheckPersonal, "Information non partagée")
        Me.CheckPersonal.UseVisualStyleBackColor = True
        '
        'ButtonAddHistoRecipient
        '
        Me.ButtonAddHistoRecipient.Dock = System.Windows.Forms.DockStyle.Top
        Me.ButtonAddHistoRecipient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAddHistoRecipient.Location = New System.Drawing.Point(3, 3)
        Me.ButtonAddHistoRecipient.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonAddHistoRecipient.Name = "ButtonAddHistoRecipient"
        Me.ButtonAddHistoRecipient.Size = New System.Drawing.Size(543, 28)
        Me.ButtonAddHistoRecipient.TabIndex = 166
        Me.ButtonAddHistoRecipient.Text = "Historique"
        Me.ToolTipLanguage.SetToolTip(Me.ButtonAddHistoRecipient, "Ajoute la facturation à l'historique du Destinataire")
        Me.ButtonAddHistoRecipient.UseVisualStyleBackColor = True
        '
        'PictureLogo
        '
        Me.PictureLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureLogo.ContextMenuStrip = Me.ContextMenuPhoto
        Me.PictureLogo.Location = New System.Drawing.Point(8, 8)
        Me.PictureLogo.Name = "PictureLogo"
        Me.PictureLogo.Size = New System.Drawing.Size(95, 95)
        Me.PictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureLogo.TabIndex = 170
        Me.PictureLogo.TabStop = False
        Me.ToolTipLanguage.SetToolTip(Me.PictureLogo, "Logo Facturation. Clic droit souris pour modifier")
        '
        'ContextMenuPhoto
        '
        Me.ContextMenuPhoto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuLogoLoad, Me.MenuLogoClear})
        Me.ContextMenuPhoto.Name = "ContextMenuLogo"
        Me.ContextMenuPhoto.Size = New System.Drawing.Size(239, 48)
        '
        'MenuLogoLoad
        '
        Me.MenuLogoLoad.Image = My.Resources.Resources.Image
        Me.MenuLogoLoad.Name = "MenuLogoLoad"
        Me.MenuLogoLoad.Size = New System.Drawing.Size(238, 22)
        Me.MenuLogoLoad.Text = "&Charger le Logo via un fichier..."
        '
        'MenuLogoClear
        '
        Me.MenuLogoClear.Image = CType(resources.GetObject("MenuLogoClear.Image"), System.Drawing.Image)
        Me.MenuLogoClear.Name = "MenuLogoClear"
        Me.MenuLogoClear.Size = New System.Drawing.Size(238, 22)
        Me.MenuLogoClear.Text = "&Effacer le Logo..."
        '
        'ButtonTaxSetDefault
        '
        Me.ButtonTaxSetDefault.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonTaxSetDefault.FlatAppearance.BorderSize = 0
        Me.ButtonTaxSetDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonTaxSetDefault.Image = My.Resources.Resources.RedPin
        Me.ButtonTaxSetDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonTaxSetDefault.Location = New System.Drawing.Point(8, 137)
        Me.ButtonTaxSetDefault.Name = "ButtonTaxSetDefault"
        Me.ButtonTaxSetDefault.Size = New System.Drawing.Size(29, 30)
        Me.ButtonTaxSetDefault.TabIndex = 198
        Me.ButtonTaxSetDefault.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonTaxSetDefault, "Conserve la configuration dans le fichier Préférences")
        Me.ButtonTaxSetDefault.UseVisualStyleBackColor = False
        '
        'ButtonCreateID
        '
        Me.ButtonCreateID.FlatAppearance.BorderSize = 0
        Me.ButtonCreateID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCreateID.Image = CType(resources.GetObject("ButtonCreateID.Image"), System.Drawing.Image)
        Me.ButtonCreateID.Location = New System.Drawing.Point(354, 53)
        Me.ButtonCreateID.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCreateID.Name = "ButtonCreateID"
        Me.ButtonCreateID.Size = New System.Drawing.Size(22, 20)
        Me.ButtonCreateID.TabIndex = 158
        Me.ToolTipLanguage.SetToolTip(Me.ButtonCreateID, "Génération automatique d'un nouvel identifiant")
        Me.ButtonCreateID.UseVisualStyleBackColor = True
        '
        'TextDelivryTaxLabel
        '
        Me.TextDelivryTaxLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDelivryTaxLabel.Enabled = False
        Me.TextDelivryTaxLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDelivryTaxLabel.Location = New System.Drawing.Point(185, 93)
        Me.TextDelivryTaxLabel.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDelivryTaxLabel.Name = "TextDelivryTaxLabel"
        Me.TextDelivryTaxLabel.Size = New System.Drawing.Size(134, 19)
        Me.TextDelivryTaxLabel.TabIndex = 199
        Me.TextDelivryTaxLabel.Text = "Taxe Livraison"
        Me.TextDelivryTaxLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTipLanguage.SetToolTip(Me.TextDelivryTaxLabel, "Taxe spécifique à la livraison")
        '
        'LabelAmountTax
        '
        Me.LabelAmountTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelAmountTax.AutoEllipsis = True
        Me.LabelAmountTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAmountTax.Location = New System.Drawing.Point(54, 375)
        Me.LabelAmountTax.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelAmountTax.Name = "LabelAmountTax"
        Me.LabelAmountTax.Size = New System.Drawing.Size(219, 15)
        Me.LabelAmountTax.TabIndex = 172
        Me.LabelAmountTax.Text = "Rappel de la somme des taxes spécifiques"
        Me.LabelAmountTax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelRef
        '
        Me.LabelRef.AutoEllipsis = True
        Me.LabelRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRef.Location = New System.Drawing.Point(57, 101)
        Me.LabelRef.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelRef.Name = "LabelRef"
        Me.LabelRef.Size = New System.Drawing.Size(141, 15)
        Me.LabelRef.TabIndex = 139
        Me.LabelRef.Text = "Référence interne"
        Me.LabelRef.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextRef
        '
        Me.TextRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextRef.Location = New System.Drawing.Point(204, 98)
        Me.TextRef.Margin = New System.Windows.Forms.Padding(2)
        Me.TextRef.Name = "TextRef"
        Me.TextRef.Size = New System.Drawing.Size(173, 19)
        Me.TextRef.TabIndex = 138
        '
        'CheckDiscountNoTax
        '
        Me.CheckDiscountNoTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckDiscountNoTax.AutoSize = True
        Me.CheckDiscountNoTax.Checked = True
        Me.CheckDiscountNoTax.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDiscountNoTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDiscountNoTax.Location = New System.Drawing.Point(278, 329)
        Me.CheckDiscountNoTax.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDiscountNoTax.Name = "CheckDiscountNoTax"
        Me.CheckDiscountNoTax.Size = New System.Drawing.Size(34, 17)
        Me.CheckDiscountNoTax.TabIndex = 165
        Me.CheckDiscountNoTax.Text = "%"
        Me.CheckDiscountNoTax.UseVisualStyleBackColor = True
        '
        'TextDiscountNoTaxPercent
        '
        Me.TextDiscountNoTaxPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextDiscountNoTaxPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDiscountNoTaxPercent.Location = New System.Drawing.Point(230, 328)
        Me.TextDiscountNoTaxPercent.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDiscountNoTaxPercent.Name = "TextDiscountNoTaxPercent"
        Me.TextDiscountNoTaxPercent.Size = New System.Drawing.Size(44, 19)
        Me.TextDiscountNoTaxPercent.TabIndex = 144
        Me.TextDiscountNoTaxPercent.Text = "0,00"
        Me.TextDiscountNoTaxPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelTotalTotal
        '
        Me.LabelTotalTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTotalTotal.AutoEllipsis = True
        Me.LabelTotalTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTotalTotal.Location = New System.Drawing.Point(58, 496)
        Me.LabelTotalTotal.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTotalTotal.Name = "LabelTotalTotal"
        Me.LabelTotalTotal.Size = New System.Drawing.Size(165, 21)
        Me.LabelTotalTotal.TabIndex = 178
        Me.LabelTotalTotal.Text = "Total TTC à régler"
        Me.LabelTotalTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextTotalTotal
        '
        Me.TextTotalTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextTotalTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextTotalTotal.Location = New System.Drawing.Point(229, 496)
        Me.TextTotalTotal.Margin = New System.Windows.Forms.Padding(2)
        Me.TextTotalTotal.Name = "TextTotalTotal"
        Me.TextTotalTotal.ReadOnly = True
        Me.TextTotalTotal.Size = New System.Drawing.Size(146, 23)
        Me.TextTotalTotal.TabIndex = 177
        Me.TextTotalTotal.Text = "0,00"
        Me.TextTotalTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelDiscountTotaResult
        '
        Me.LabelDiscountTotaResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelDiscountTotaResult.AutoEllipsis = True
        Me.LabelDiscountTotaResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDiscountTotaResult.Location = New System.Drawing.Point(58, 464)
        Me.LabelDiscountTotaResult.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDiscountTotaResult.Name = "LabelDiscountTotaResult"
        Me.LabelDiscountTotaResult.Size = New System.Drawing.Size(214, 15)
        Me.LabelDiscountTotaResult.TabIndex = 175
        Me.LabelDiscountTotaResult.Text = "Montant Remise globale TTC"
        Me.LabelDiscountTotaResult.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextDiscountTotalResult
        '
        Me.TextDiscountTotalResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextDiscountTotalResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDiscountTotalResult.Location = New System.Drawing.Point(277, 462)
        Me.TextDiscountTotalResult.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDiscountTotalResult.Name = "TextDiscountTotalResult"
        Me.TextDiscountTotalResult.ReadOnly = True
        Me.TextDiscountTotalResult.Size = New System.Drawing.Size(98, 19)
        Me.TextDiscountTotalResult.TabIndex = 174
        Me.TextDiscountTotalResult.Text = "0,00"
        Me.TextDiscountTotalResult.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckDiscountTotal
        '
        Me.CheckDiscountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckDiscountTotal.AutoSize = True
        Me.CheckDiscountTotal.Checked = True
        Me.CheckDiscountTotal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDiscountTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDiscountTotal.Location = New System.Drawing.Point(277, 442)
        Me.CheckDiscountTotal.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDiscountTotal.Name = "CheckDiscountTotal"
        Me.CheckDiscountTotal.Size = New System.Drawing.Size(34, 17)
        Me.CheckDiscountTotal.TabIndex = 170
        Me.CheckDiscountTotal.Text = "%"
        Me.CheckDiscountTotal.UseVisualStyleBackColor = True
        '
        'TextDiscountTotalAmount
        '
        Me.TextDiscountTotalAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextDiscountTotalAmount.Enabled = False
        Me.TextDiscountTotalAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDiscountTotalAmount.Location = New System.Drawing.Point(319, 441)
        Me.TextDiscountTotalAmount.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDiscountTotalAmount.Name = "TextDiscountTotalAmount"
        Me.TextDiscountTotalAmount.Size = New System.Drawing.Size(56, 19)
        Me.TextDiscountTotalAmount.TabIndex = 169
        Me.TextDiscountTotalAmount.Text = "0,00"
        Me.TextDiscountTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelDiscountTotal
        '
        Me.LabelDiscountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelDiscountTotal.AutoEllipsis = True
        Me.LabelDiscountTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDiscountTotal.Location = New System.Drawing.Point(58, 443)
        Me.LabelDiscountTotal.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDiscountTotal.Name = "LabelDiscountTotal"
        Me.LabelDiscountTotal.Size = New System.Drawing.Size(164, 15)
        Me.LabelDiscountTotal.TabIndex = 167
        Me.LabelDiscountTotal.Text = "Remise globale TTC"
        Me.LabelDiscountTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextDiscountTotalPercent
        '
        Me.TextDiscountTotalPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextDiscountTotalPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDiscountTotalPercent.Location = New System.Drawing.Point(229, 441)
        Me.TextDiscountTotalPercent.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDiscountTotalPercent.Name = "TextDiscountTotalPercent"
        Me.TextDiscountTotalPercent.Size = New System.Drawing.Size(44, 19)
        Me.TextDiscountTotalPercent.TabIndex = 166
        Me.TextDiscountTotalPercent.Text = "0,00"
        Me.TextDiscountTotalPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextDiscountNoTaxAmount
        '
        Me.TextDiscountNoTaxAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextDiscountNoTaxAmount.Enabled = False
        Me.TextDiscountNoTaxAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDiscountNoTaxAmount.Location = New System.Drawing.Point(319, 328)
        Me.TextDiscountNoTaxAmount.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDiscountNoTaxAmount.Name = "TextDiscountNoTaxAmount"
        Me.TextDiscountNoTaxAmount.Size = New System.Drawing.Size(56, 19)
        Me.TextDiscountNoTaxAmount.TabIndex = 164
        Me.TextDiscountNoTaxAmount.Text = "0,00"
        Me.TextDiscountNoTaxAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DateTimeBilling
        '
        Me.DateTimeBilling.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimeBilling.Location = New System.Drawing.Point(205, 33)
        Me.DateTimeBilling.Margin = New System.Windows.Forms.Padding(2)
        Me.DateTimeBilling.Name = "DateTimeBilling"
        Me.DateTimeBilling.Size = New System.Drawing.Size(173, 19)
        Me.DateTimeBilling.TabIndex = 157
        '
        'LabelTotal
        '
        Me.LabelTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTotal.AutoEllipsis = True
        Me.LabelTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTotal.Location = New System.Drawing.Point(58, 403)
        Me.LabelTotal.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTotal.Name = "LabelTotal"
        Me.LabelTotal.Size = New System.Drawing.Size(164, 15)
        Me.LabelTotal.TabIndex = 149
        Me.LabelTotal.Text = "Total TTC intermédiaire"
        Me.LabelTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextTotal
        '
        Me.TextTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextTotal.Location = New System.Drawing.Point(228, 402)
        Me.TextTotal.Margin = New System.Windows.Forms.Padding(2)
        Me.TextTotal.Name = "TextTotal"
        Me.TextTotal.ReadOnly = True
        Me.TextTotal.Size = New System.Drawing.Size(147, 19)
        Me.TextTotal.TabIndex = 148
        Me.TextTotal.Text = "0,00"
        Me.TextTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelDiscountNoTaxResult
        '
        Me.LabelDiscountNoTaxResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelDiscountNoTaxResult.AutoEllipsis = True
        Me.LabelDiscountNoTaxResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDiscountNoTaxResult.Location = New System.Drawing.Point(58, 353)
        Me.LabelDiscountNoTaxResult.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDiscountNoTaxResult.Name = "LabelDiscountNoTaxResult"
        Me.LabelDiscountNoTaxResult.Size = New System.Drawing.Size(214, 15)
        Me.LabelDiscountNoTaxResult.TabIndex = 147
        Me.LabelDiscountNoTaxResult.Text = "Montant Remise globale HT spécifique"
        Me.LabelDiscountNoTaxResult.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextDiscountNoTaxResult
        '
        Me.TextDiscountNoTaxResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextDiscountNoTaxResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDiscountNoTaxResult.Location = New System.Drawing.Point(277, 351)
        Me.TextDiscountNoTaxResult.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDiscountNoTaxResult.Name = "TextDiscountNoTaxResult"
        Me.TextDiscountNoTaxResult.ReadOnly = True
        Me.TextDiscountNoTaxResult.Size = New System.Drawing.Size(98, 19)
        Me.TextDiscountNoTaxResult.TabIndex = 146
        Me.TextDiscountNoTaxResult.Text = "0,00"
        Me.TextDiscountNoTaxResult.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelDiscountNoTax
        '
        Me.LabelDiscountNoTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelDiscountNoTax.AutoEllipsis = True
        Me.LabelDiscountNoTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDiscountNoTax.Location = New System.Drawing.Point(56, 330)
        Me.LabelDiscountNoTax.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDiscountNoTax.Name = "LabelDiscountNoTax"
        Me.LabelDiscountNoTax.Size = New System.Drawing.Size(166, 15)
        Me.LabelDiscountNoTax.TabIndex = 145
        Me.LabelDiscountNoTax.Text = "Remise globale HT spécifique"
        Me.LabelDiscountNoTax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelTitle
        '
        Me.LabelTitle.AutoEllipsis = True
        Me.LabelTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitle.Location = New System.Drawing.Point(57, 79)
        Me.LabelTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(141, 15)
        Me.LabelTitle.TabIndex = 137
        Me.LabelTitle.Text = "Titre"
        Me.LabelTitle.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextTitle
        '
        Me.TextTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextTitle.Location = New System.Drawing.Point(204, 76)
        Me.TextTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.TextTitle.Name = "TextTitle"
        Me.TextTitle.Size = New System.Drawing.Size(173, 19)
        Me.TextTitle.TabIndex = 136
        '
        'LabelID
        '
        Me.LabelID.AutoEllipsis = True
        Me.LabelID.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelID.Location = New System.Drawing.Point(57, 56)
        Me.LabelID.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelID.Name = "LabelID"
        Me.LabelID.Size = New System.Drawing.Size(141, 15)
        Me.LabelID.TabIndex = 135
        Me.LabelID.Text = "Numéro Document"
        Me.LabelID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelDateBilling
        '
        Me.LabelDateBilling.AutoEllipsis = True
        Me.LabelDateBilling.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateBilling.Location = New System.Drawing.Point(57, 35)
        Me.LabelDateBilling.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDateBilling.Name = "LabelDateBilling"
        Me.LabelDateBilling.Size = New System.Drawing.Size(141, 15)
        Me.LabelDateBilling.TabIndex = 130
        Me.LabelDateBilling.Text = "Date diffusée"
        Me.LabelDateBilling.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabInvoiceDetails
        '
        Me.TabInvoiceDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabInvoiceDetails.Controls.Add(Me.TabPageAdress)
        Me.TabInvoiceDetails.Controls.Add(Me.TabPageType)
        Me.TabInvoiceDetails.Controls.Add(Me.TabPageProduct)
        Me.TabInvoiceDetails.Controls.Add(Me.TabPageTax)
        Me.TabInvoiceDetails.Controls.Add(Me.TabPageNote)
        Me.TabInvoiceDetails.ImageList = Me.ImageListTab
        Me.TabInvoiceDetails.Location = New System.Drawing.Point(395, 33)
        Me.TabInvoiceDetails.Name = "TabInvoiceDetails"
        Me.TabInvoiceDetails.SelectedIndex = 0
        Me.TabInvoiceDetails.Size = New System.Drawing.Size(571, 492)
        Me.TabInvoiceDetails.TabIndex = 131
        '
        'TabPageAdress
        '
        Me.TabPageAdress.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPageAdress.Controls.Add(Me.TabRecipientDelivry)
        Me.TabPageAdress.Controls.Add(Me.PanelShipper)
        Me.TabPageAdress.Controls.Add(Me.PictureLogo)
        Me.TabPageAdress.ImageIndex = 0
        Me.TabPageAdress.Location = New System.Drawing.Point(4, 23)
        Me.TabPageAdress.Name = "TabPageAdress"
        Me.TabPageAdress.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPageAdress.Size = New System.Drawing.Size(563, 465)
        Me.TabPageAdress.TabIndex = 0
        Me.TabPageAdress.Text = "Adresse"
        '
        'TabRecipientDelivry
        '
        Me.TabRecipientDelivry.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabRecipientDelivry.Controls.Add(Me.LabelRecipient)
        Me.TabRecipientDelivry.Controls.Add(Me.LabelDelivry)
        Me.TabRecipientDelivry.Location = New System.Drawing.Point(3, 232)
        Me.TabRecipientDelivry.Name = "TabRecipientDelivry"
        Me.TabRecipientDelivry.SelectedIndex = 0
        Me.TabRecipientDelivry.Size = New System.Drawing.Size(557, 231)
        Me.TabRecipientDelivry.TabIndex = 183
        '
        'LabelRecipient
        '
        Me.LabelRecipient.Controls.Add(Me.PanelRecipient)
        Me.LabelRecipient.Controls.Add(Me.ButtonAddHistoRecipient)
        Me.LabelRecipient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRecipient.Location = New System.Drawing.Point(4, 22)
        Me.LabelRecipient.Name = "LabelRecipient"
        Me.LabelRecipient.Padding = New System.Windows.Forms.Padding(3)
        Me.LabelRecipient.Size = New System.Drawing.Size(549, 205)
        Me.LabelRecipient.TabIndex = 0
        Me.LabelRecipient.Text = "Destinataire"
        Me.LabelRecipient.UseVisualStyleBackColor = True
        '
        'PanelRecipient
        '
        Me.PanelRecipient.Controls.Add(Me.SetRecipient)
        Me.PanelRecipient.Controls.Add(Me.ToolRecipient)
        Me.PanelRecipient.Controls.Add(Me.ToolRecipientContent)
        Me.PanelRecipient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRecipient.Location = New System.Drawing.Point(3, 31)
        Me.PanelRecipient.Name = "PanelRecipient"
        Me.PanelRecipient.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelRecipient.Size = New System.Drawing.Size(543, 171)
        Me.PanelRecipient.TabIndex = 180
        '
        'SetRecipient
        '
        Me.SetRecipient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SetRecipient.FullRowSelect = True
        Me.SetRecipient.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.SetRecipient.HideSelection = False
        Me.SetRecipient.LabelEdit = True
        Me.SetRecipient.Location = New System.Drawing.Point(3, 28)
        Me.SetRecipient.MultiSelect = False
        Me.SetRecipient.Name = "SetRecipient"
        Me.SetRecipient.Size = New System.Drawing.Size(513, 140)
        Me.SetRecipient.TabIndex = 148
        Me.SetRecipient.UseCompatibleStateImageBehavior = False
        Me.SetRecipient.View = System.Windows.Forms.View.Details
        '
        'ToolRecipient
        '
        Me.ToolRecipient.BackColor = System.Drawing.Color.Transparent
        Me.ToolRecipient.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolRecipient.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolRecipient.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonRecipientCompany, Me.ButtonRecipientContact, Me.ButtonRecipientRefresh, Me.ToolRecipientSeparator, Me.ButtonRecipientPhone, Me.ButtonRecipientEmail})
        Me.ToolRecipient.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolRecipient.Location = New System.Drawing.Point(516, 28)
        Me.ToolRecipient.Name = "ToolRecipient"
        Me.ToolRecipient.Size = New System.Drawing.Size(24, 140)
        Me.ToolRecipient.TabIndex = 179
        '
        'ButtonRecipientCompany
        '
        Me.ButtonRecipientCompany.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonRecipientCompany.Image = My.Resources.Resources.Companyx16
        Me.ButtonRecipientCompany.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonRecipientCompany.Name = "ButtonRecipientCompany"
        Me.ButtonRecipientCompany.Size = New System.Drawing.Size(21, 20)
        Me.ButtonRecipientCompany.ToolTipText = "Sélectionner une Société connue dans la base "
        '
        'ButtonRecipientContact
        '
        Me.ButtonRecipientContact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonRecipientContact.Image = My.Resources.Resources.Boss
        Me.ButtonRecipientContact.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonRecipientContact.Name = "ButtonRecipientContact"
        Me.ButtonRecipientContact.Size = New System.Drawing.Size(21, 20)
        Me.ButtonRecipientContact.ToolTipText = "Sélectionner un Contact connue dans la base"
        '
        'ButtonRecipientRefresh
        '
        Me.ButtonRecipientRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonRecipientRefresh.Enabled = False
        Me.ButtonRecipientRefresh.Image = My.Resources.Resources.refresh_blue
        Me.ButtonRecipientRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonRecipientRefresh.Name = "ButtonRecipientRefresh"
        Me.ButtonRecipientRefresh.Size = New System.Drawing.Size(21, 20)
        Me.ButtonRecipientRefresh.ToolTipText = "Mise à jour des valeurs Destinataire si plus récent"
        '
        'ToolRecipientSeparator
        '
        Me.ToolRecipientSeparator.Name = "ToolRecipientSeparator"
        Me.ToolRecipientSeparator.Size = New System.Drawing.Size(21, 6)
        '
        'ButtonRecipientPhone
        '
        Me.ButtonRecipientPhone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonRecipientPhone.Enabled = False
        Me.ButtonRecipientPhone.Image = My.Resources.Resources.telephone
        Me.ButtonRecipientPhone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonRecipientPhone.Name = "ButtonRecipientPhone"
        Me.ButtonRecipientPhone.Size = New System.Drawing.Size(21, 20)
        Me.ButtonRecipientPhone.ToolTipText = "Composer le numéro de téléphone du Destinataire"
        '
        'ButtonRecipientEmail
        '
        Me.ButtonRecipientEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonRecipientEmail.Enabled = False
        Me.ButtonRecipientEmail.Image = My.Resources.Resources.eMail
        Me.ButtonRecipientEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonRecipientEmail.Name = "ButtonRecipientEmail"
        Me.ButtonRecipientEmail.Size = New System.Drawing.Size(21, 20)
        Me.ButtonRecipientEmail.ToolTipText = "Envoyer un email au Destinataire"
        '
        'ToolRecipientContent
        '
        Me.ToolRecipientContent.BackColor = System.Drawing.Color.Transparent
        Me.ToolRecipientContent.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolRecipientContent.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonRecipientEdit, Me.ButtonRecipientDelete, Me.ToolRecipientContentSeparator, Me.ButtonRecipientClear})
        Me.ToolRecipientContent.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolRecipientContent.Location = New System.Drawing.Point(3, 3)
        Me.ToolRecipientContent.Name = "ToolRecipientContent"
        Me.ToolRecipientContent.Size = New System.Drawing.Size(537, 25)
        Me.ToolRecipientContent.TabIndex = 176
        '
        'ButtonRecipientEdit
        '
        Me.ButtonRecipientEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonRecipientEdit.Enabled = False
        Me.ButtonRecipientEdit.Image = My.Resources.Resources.Modify
        Me.ButtonRecipientEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonRecipientEdit.Name = "ButtonRecipientEdit"
        Me.ButtonRecipientEdit.Size = New System.Drawing.Size(23, 22)
        Me.ButtonRecipientEdit.ToolTipText = "Editer la ligne sélectionnée"
        '
        'ButtonRecipientDelete
        '
        Me.ButtonRecipientDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonRecipientDelete.Enabled = False
        Me.ButtonRecipientDelete.Image = My.Resources.Resources.Delete
        Me.ButtonRecipientDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonRecipientDelete.Name = "ButtonRecipientDelete"
        Me.ButtonRecipientDelete.Size = New System.Drawing.Size(23, 22)
        Me.ButtonRecipientDelete.ToolTipText = "Supprimer la ligne sélectionnée"
        '
        'ToolRecipientContentSeparator
        '
        Me.ToolRecipientContentSeparator.Name = "ToolRecipientContentSeparator"
        Me.ToolRecipientContentSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonRecipientClear
        '
        Me.ButtonRecipientClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonRecipientClear.Enabled = False
        Me.ButtonRecipientClear.Image = My.Resources.Resources.Trash
        Me.ButtonRecipientClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonRecipientClear.Name = "ButtonRecipientClear"
        Me.ButtonRecipientClear.Size = New System.Drawing.Size(23, 22)
        Me.ButtonRecipientClear.ToolTipText = "Vider tout le contenu du tableau Expéditeur"
        '
        'LabelDelivry
        '
        Me.LabelDelivry.Controls.Add(Me.PanelDelivry)
        Me.LabelDelivry.Controls.Add(Me.CheckDelivry)
        Me.LabelDelivry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDelivry.Location = New System.Drawing.Point(4, 22)
        Me.LabelDelivry.Name = "LabelDelivry"
        Me.LabelDelivry.Padding = New System.Windows.Forms.Padding(3)
        Me.LabelDelivry.Size = New System.Drawing.Size(549, 205)
        Me.LabelDelivry.TabIndex = 1
        Me.LabelDelivry.Text = "Livraison"
        Me.LabelDelivry.UseVisualStyleBackColor = True
        '
        'PanelDelivry
        '
        Me.PanelDelivry.Controls.Add(Me.SetDelivry)
        Me.PanelDelivry.Controls.Add(Me.ToolDelivry)
        Me.PanelDelivry.Controls.Add(Me.ToolDelivryContent)
        Me.PanelDelivry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDelivry.Location = New System.Drawing.Point(3, 31)
        Me.PanelDelivry.Name = "PanelDelivry"
        Me.PanelDelivry.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelDelivry.Size = New System.Drawing.Size(543, 171)
        Me.PanelDelivry.TabIndex = 182
        '
        'SetDelivry
        '
        Me.SetDelivry.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SetDelivry.FullRowSelect = True
        Me.SetDelivry.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.SetDelivry.HideSelection = False
        Me.SetDelivry.LabelEdit = True
        Me.SetDelivry.Location = New System.Drawing.Point(3, 28)
        Me.SetDelivry.MultiSelect = False
        Me.SetDelivry.Name = "SetDelivry"
        Me.SetDelivry.Size = New System.Drawing.Size(513, 140)
        Me.SetDelivry.TabIndex = 149
        Me.SetDelivry.UseCompatibleStateImageBehavior = False
        Me.SetDelivry.View = System.Windows.Forms.View.Details
        '
        'ToolDelivry
        '
        Me.ToolDelivry.BackColor = System.Drawing.Color.Transparent
        Me.ToolDelivry.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolDelivry.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolDelivry.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonDelivryCompany, Me.ButtonDelivryContact, Me.ButtonDelivryRefresh, Me.ToolDelivrySeparator, Me.ButtonDelivryPhone, Me.ButtonDelivryEmail})
        Me.ToolDelivry.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolDelivry.Location = New System.Drawing.Point(516, 28)
        Me.ToolDelivry.Name = "ToolDelivry"
        Me.ToolDelivry.Size = New System.Drawing.Size(24, 140)
        Me.ToolDelivry.TabIndex = 181
        '
        'ButtonDelivryCompany
        '
        Me.ButtonDelivryCompany.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDelivryCompany.Image = My.Resources.Resources.Companyx16
        Me.ButtonDelivryCompany.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDelivryCompany.Name = "ButtonDelivryCompany"
        Me.ButtonDelivryCompany.Size = New System.Drawing.Size(21, 20)
        Me.ButtonDelivryCompany.ToolTipText = "Sélectionner une Société connue dans la base "
        '
        'ButtonDelivryContact
        '
        Me.ButtonDelivryContact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDelivryContact.Image = My.Resources.Resources.Boss
        Me.ButtonDelivryContact.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDelivryContact.Name = "ButtonDelivryContact"
        Me.ButtonDelivryContact.Size = New System.Drawing.Size(21, 20)
        Me.ButtonDelivryContact.ToolTipText = "Sélectionner un Contact connue dans la base"
        '
        'ButtonDelivryRefresh
        '
        Me.ButtonDelivryRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDelivryRefresh.Enabled = False
        Me.ButtonDelivryRefresh.Image = My.Resources.Resources.refresh_blue
        Me.ButtonDelivryRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDelivryRefresh.Name = "ButtonDelivryRefresh"
        Me.ButtonDelivryRefresh.Size = New System.Drawing.Size(21, 20)
        Me.ButtonDelivryRefresh.ToolTipText = "Mise à jour des valeurs Livraison si plus récent"
        '
        'ToolDelivrySeparator
        '
        Me.ToolDelivrySeparator.Name = "ToolDelivrySeparator"
        Me.ToolDelivrySeparator.Size = New System.Drawing.Size(21, 6)
        '
        'ButtonDelivryPhone
        '
        Me.ButtonDelivryPhone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDelivryPhone.Enabled = False
        Me.ButtonDelivryPhone.Image = My.Resources.Resources.telephone
        Me.ButtonDelivryPhone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDelivryPhone.Name = "ButtonDelivryPhone"
        Me.ButtonDelivryPhone.Size = New System.Drawing.Size(21, 20)
        Me.ButtonDelivryPhone.ToolTipText = "Composer le numéro de téléphone de la Livraison"
        '
        'ButtonDelivryEmail
        '
        Me.ButtonDelivryEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDelivryEmail.Enabled = False
        Me.ButtonDelivryEmail.Image = My.Resources.Resources.eMail
        Me.ButtonDelivryEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDelivryEmail.Name = "ButtonDelivryEmail"
        Me.ButtonDelivryEmail.Size = New System.Drawing.Size(21, 20)
        Me.ButtonDelivryEmail.ToolTipText = "Envoyer un email à la Livraison"
        '
        'ToolDelivryContent
        '
        Me.ToolDelivryContent.BackColor = System.Drawing.Color.Transparent
        Me.ToolDelivryContent.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolDelivryContent.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonDelivryEdit, Me.ButtonDelivryDelete, Me.ToolDelivryContentSeparator, Me.ButtonDelivryClear})
        Me.ToolDelivryContent.Location = New System.Drawing.Point(3, 3)
        Me.ToolDelivryContent.Name = "ToolDelivryContent"
        Me.ToolDelivryContent.Size = New System.Drawing.Size(537, 25)
        Me.ToolDelivryContent.TabIndex = 175
        '
        'ButtonDelivryEdit
        '
        Me.ButtonDelivryEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDelivryEdit.Enabled = False
        Me.ButtonDelivryEdit.Image = My.Resources.Resources.Modify
        Me.ButtonDelivryEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDelivryEdit.Name = "ButtonDelivryEdit"
        Me.ButtonDelivryEdit.Size = New System.Drawing.Size(23, 22)
        Me.ButtonDelivryEdit.ToolTipText = "Editer la ligne sélectionnée"
        '
        'ButtonDelivryDelete
        '
        Me.ButtonDelivryDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDelivryDelete.Enabled = False
        Me.ButtonDelivryDelete.Image = My.Resources.Resources.Delete
        Me.ButtonDelivryDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDelivryDelete.Name = "ButtonDelivryDelete"
        Me.ButtonDelivryDelete.Size = New System.Drawing.Size(23, 22)
        Me.ButtonDelivryDelete.ToolTipText = "Supprimer la ligne sélectionnée"
        '
        'ToolDelivryContentSeparator
        '
        Me.ToolDelivryContentSeparator.Name = "ToolDelivryContentSeparator"
        Me.ToolDelivryContentSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonDelivryClear
        '
        Me.ButtonDelivryClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonDelivryClear.Enabled = False
        Me.ButtonDelivryClear.Image = My.Resources.Resources.Trash
        Me.ButtonDelivryClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonDelivryClear.Name = "ButtonDelivryClear"
        Me.ButtonDelivryClear.Size = New System.Drawing.Size(23, 22)
        Me.ButtonDelivryClear.ToolTipText = "Vider tout le contenu du tableau Expéditeur"
        '
        'CheckDelivry
        '
        Me.CheckDelivry.AutoEllipsis = True
        Me.CheckDelivry.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckDelivry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDelivry.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CheckDelivry.Location = New System.Drawing.Point(3, 3)
        Me.CheckDelivry.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDelivry.Name = "CheckDelivry"
        Me.CheckDelivry.Size = New System.Drawing.Size(543, 28)
        Me.CheckDelivry.TabIndex = 140
        Me.CheckDelivry.Text = "Identiques"
        Me.CheckDelivry.UseVisualStyleBackColor = True
        '
        'PanelShipper
        '
        Me.PanelShipper.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelShipper.BackColor = System.Drawing.Color.Transparent
        Me.PanelShipper.Controls.Add(Me.SetShipper)
        Me.PanelShipper.Controls.Add(Me.ToolShipper)
        Me.PanelShipper.Controls.Add(Me.ToolShipperContent)
        Me.PanelShipper.Location = New System.Drawing.Point(109, 0)
        Me.PanelShipper.Name = "PanelShipper"
        Me.PanelShipper.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelShipper.Size = New System.Drawing.Size(451, 224)
        Me.PanelShipper.TabIndex = 178
        '
        'SetShipper
        '
        Me.SetShipper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SetShipper.FullRowSelect = True
        Me.SetShipper.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.SetShipper.HideSelection = False
        Me.SetShipper.LabelEdit = True
        Me.SetShipper.Location = New System.Drawing.Point(3, 28)
        Me.SetShipper.MultiSelect = False
        Me.SetShipper.Name = "SetShipper"
        Me.SetShipper.Size = New System.Drawing.Size(421, 193)
        Me.SetShipper.TabIndex = 145
        Me.SetShipper.UseCompatibleStateImageBehavior = False
        Me.SetShipper.View = System.Windows.Forms.View.Details
        '
        'ToolShipper
        '
        Me.ToolShipper.BackColor = System.Drawing.Color.Transparent
        Me.ToolShipper.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolShipper.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolShipper.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonShipperCompany, Me.ButtonShipperContact, Me.ButtonShipperRefresh, Me.ToolShipperSeparator, Me.ButtonShipperPhone, Me.ButtonShipperEmail})
        Me.ToolShipper.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolShipper.Location = New System.Drawing.Point(424, 28)
        Me.ToolShipper.Name = "ToolShipper"
        Me.ToolShipper.Size = New System.Drawing.Size(24, 193)
        Me.ToolShipper.TabIndex = 177
        '
        'ButtonShipperCompany
        '
        Me.ButtonShipperCompany.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonShipperCompany.Image = My.Resources.Resources.Companyx16
        Me.ButtonShipperCompany.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonShipperCompany.Name = "ButtonShipperCompany"
        Me.ButtonShipperCompany.Size = New System.Drawing.Size(21, 20)
        Me.ButtonShipperCompany.ToolTipText = "Sélectionner une Société connue dans la base "
        '
        'ButtonShipperContact
        '
        Me.ButtonShipperContact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonShipperContact.Image = My.Resources.Resources.Boss
        Me.ButtonShipperContact.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonShipperContact.Name = "ButtonShipperContact"
        Me.ButtonShipperContact.Size = New System.Drawing.Size(21, 20)
        Me.ButtonShipperContact.ToolTipText = "Sélectionner un Contact connue dans la base"
        '
        'ButtonShipperRefresh
        '
        Me.ButtonShipperRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonShipperRefresh.Enabled = False
        Me.ButtonShipperRefresh.Image = My.Resources.Resources.refresh_blue
        Me.ButtonShipperRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonShipperRefresh.Name = "ButtonShipperRefresh"
        Me.ButtonShipperRefresh.Size = New System.Drawing.Size(21, 20)
        Me.ButtonShipperRefresh.ToolTipText = "Mise à jour des valeurs Expéditeur si plus récent"
        '
        'ToolShipperSeparator
        '
        Me.ToolShipperSeparator.Name = "ToolShipperSeparator"
        Me.ToolShipperSeparator.Size = New System.Drawing.Size(21, 6)
        '
        'ButtonShipperPhone
        '
        Me.ButtonShipperPhone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonShipperPhone.Enabled = False
        Me.ButtonShipperPhone.Image = My.Resources.Resources.telephone
        Me.ButtonShipperPhone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonShipperPhone.Name = "ButtonShipperPhone"
        Me.ButtonShipperPhone.Size = New System.Drawing.Size(21, 20)
        Me.ButtonShipperPhone.ToolTipText = "Compose du numéro de téléphone de l'Expéditeur"
        '
        'ButtonShipperEmail
        '
        Me.ButtonShipperEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonShipperEmail.Enabled = False
        Me.ButtonShipperEmail.Image = My.Resources.Resources.eMail
        Me.ButtonShipperEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonShipperEmail.Name = "ButtonShipperEmail"
        Me.ButtonShipperEmail.Size = New System.Drawing.Size(21, 20)
        Me.ButtonShipperEmail.ToolTipText = "Envoyer un email à l'Expéditeur"
        '
        'ToolShipperContent
        '
        Me.ToolShipperContent.BackColor = System.Drawing.Color.Transparent
        Me.ToolShipperContent.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolShipperContent.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelShipper, Me.ButtonShipperEdit, Me.ButtonShipperDelete, Me.ButtonShipperSetDefault, Me.ToolShipperContentSeparator, Me.ButtonShipperClear})
        Me.ToolShipperContent.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolShipperContent.Location = New System.Drawing.Point(3, 3)
        Me.ToolShipperContent.Name = "ToolShipperContent"
        Me.ToolShipperContent.Size = New System.Drawing.Size(445, 25)
        Me.ToolShipperContent.TabIndex = 174
        '
        'LabelShipper
        '
        Me.LabelShipper.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelShipper.Name = "LabelShipper"
        Me.LabelShipper.Size = New System.Drawing.Size(62, 22)
        Me.LabelShipper.Text = "Expéditeur"
        '
        'ButtonShipperEdit
        '
        Me.ButtonShipperEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonShipperEdit.Enabled = False
        Me.ButtonShipperEdit.Image = My.Resources.Resources.Modify
        Me.ButtonShipperEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonShipperEdit.Name = "ButtonShipperEdit"
        Me.ButtonShipperEdit.Size = New System.Drawing.Size(23, 22)
        Me.ButtonShipperEdit.ToolTipText = "Editer la ligne sélectionnée"
        '
        'ButtonShipperDelete
        '
        Me.ButtonShipperDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonShipperDelete.Enabled = False
        Me.ButtonShipperDelete.Image = My.Resources.Resources.Delete
        Me.ButtonShipperDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonShipperDelete.Name = "ButtonShipperDelete"
        Me.ButtonShipperDelete.Size = New System.Drawing.Size(23, 22)
        Me.ButtonShipperDelete.ToolTipText = "Supprimer la ligne sélectionnée"
        '
        'ButtonShipperSetDefault
        '
        Me.ButtonShipperSetDefault.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonShipperSetDefault.Image = My.Resources.Resources.RedPin
        Me.ButtonShipperSetDefault.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonShipperSetDefault.Name = "ButtonShipperSetDefault"
        Me.ButtonShipperSetDefault.Size = New System.Drawing.Size(23, 22)
        Me.ButtonShipperSetDefault.ToolTipText = "Enregistre le contenu et le logo comme valeurs par défaut"
        '
        'ToolShipperContentSeparator
        '
        Me.ToolShipperContentSeparator.Name = "ToolShipperContentSeparator"
        Me.ToolShipperContentSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonShipperClear
        '
        Me.ButtonShipperClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonShipperClear.Enabled = False
        Me.ButtonShipperClear.Image = My.Resources.Resources.Trash
        Me.ButtonShipperClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonShipperClear.Name = "ButtonShipperClear"
        Me.ButtonShipperClear.Size = New System.Drawing.Size(23, 22)
        Me.ButtonShipperClear.ToolTipText = "Vider tout le contenu du tableau Expéditeur"
        '
        'TabPageType
        '
        Me.TabPageType.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPageType.Controls.Add(Me.DataGridCustom)
        Me.TabPageType.Controls.Add(Me.ToolBarNotes)
        Me.TabPageType.Controls.Add(Me.ToolBarCustom)
        Me.TabPageType.Controls.Add(Me.TextInformation)
        Me.TabPageType.ImageIndex = 1
        Me.TabPageType.Location = New System.Drawing.Point(4, 23)
        Me.TabPageType.Name = "TabPageType"
        Me.TabPageType.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPageType.Size = New System.Drawing.Size(563, 465)
        Me.TabPageType.TabIndex = 1
        Me.TabPageType.Text = "Complément"
        '
        'DataGridCustom
        '
        Me.DataGridCustom.AllowUserToOrderColumns = True
        Me.DataGridCustom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridCustom.ColumnHeadersHeight = 25
        Me.DataGridCustom.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColCustomLabel, Me.ColCustomInfo})
        Me.DataGridCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridCustom.Location = New System.Drawing.Point(5, 30)
        Me.DataGridCustom.Name = "DataGridCustom"
        Me.DataGridCustom.RowTemplate.Height = 24
        Me.DataGridCustom.Size = New System.Drawing.Size(553, 257)
        Me.DataGridCustom.TabIndex = 166
        '
        'ToolBarNotes
        '
        Me.ToolBarNotes.BackColor = System.Drawing.Color.Transparent
        Me.ToolBarNotes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolBarNotes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolNotesLabel, Me.ToolNotesFile, Me.ToolNotesSeparator1, Me.ToolNotesSetDefault})
        Me.ToolBarNotes.Location = New System.Drawing.Point(5, 287)
        Me.ToolBarNotes.Name = "ToolBarNotes"
        Me.ToolBarNotes.Size = New System.Drawing.Size(553, 25)
        Me.ToolBarNotes.TabIndex = 167
        '
        'ToolNotesLabel
        '
        Me.ToolNotesLabel.Name = "ToolNotesLabel"
        Me.ToolNotesLabel.Size = New System.Drawing.Size(233, 22)
        Me.ToolNotesLabel.Text = "Information textuelle ajoutée au document"
        '
        'ToolNotesFile
        '
        Me.ToolNotesFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolNotesFile.Image = My.Resources.Resources.DataNew
        Me.ToolNotesFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolNotesFile.Name = "ToolNotesFile"
        Me.ToolNotesFile.Size = New System.Drawing.Size(23, 22)
        Me.ToolNotesFile.Text = "Insérer"
        Me.ToolNotesFile.ToolTipText = "Insérer le contenu d'un fichier texte..."
        '
        'ToolNotesSeparator1
        '
        Me.ToolNotesSeparator1.Name = "ToolNotesSeparator1"
        Me.ToolNotesSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolNotesSetDefault
        '
        Me.ToolNotesSetDefault.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolNotesSetDefault.Image = My.Resources.Resources.RedPin
        Me.ToolNotesSetDefault.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolNotesSetDefault.Name = "ToolNotesSetDefault"
        Me.ToolNotesSetDefault.Size = New System.Drawing.Size(23, 22)
        Me.ToolNotesSetDefault.ToolTipText = "Enregistre le contenu comme valeur par défaut"
        '
        'ToolBarCustom
        '
        Me.ToolBarCustom.BackColor = System.Drawing.Color.Transparent
        Me.ToolBarCustom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCustomProLabel, Me.ToolCustomClear, Me.ToolCustomExport, Me.ToolCustomImport, Me.ToolCustomProSeparator1, Me.ToolCustomSetDefault, Me.ToolCustomDefaultValue})
        Me.ToolBarCustom.Location = New System.Drawing.Point(5, 5)
        Me.ToolBarCustom.Name = "ToolBarCustom"
        Me.ToolBarCustom.Size = New System.Drawing.Size(553, 25)
        Me.ToolBarCustom.TabIndex = 165
        '
        'ToolCustomProLabel
        '
        Me.ToolCustomProLabel.Name = "ToolCustomProLabel"
        Me.ToolCustomProLabel.Size = New System.Drawing.Size(145, 22)
        Me.ToolCustomProLabel.Text = "Information personnalisée"
        '
        'ToolCustomClear
        '
        Me.ToolCustomClear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolCustomClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomClear.Enabled = False
        Me.ToolCustomClear.Image = CType(resources.GetObject("ToolCustomClear.Image"), System.Drawing.Image)
        Me.ToolCustomClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomClear.Name = "ToolCustomClear"
        Me.ToolCustomClear.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomClear.Text = "Vider"
        Me.ToolCustomClear.ToolTipText = "Vider le contenu du tableau..."
        '
        'ToolCustomExport
        '
        Me.ToolCustomExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomExport.Enabled = False
        Me.ToolCustomExport.Image = My.Resources.Resources.dataExport
        Me.ToolCustomExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomExport.Name = "ToolCustomExport"
        Me.ToolCustomExport.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomExport.Text = "Exporter"
        Me.ToolCustomExport.ToolTipText = "Exporter dans un fichier CSV..."
        '
        'ToolCustomImport
        '
        Me.ToolCustomImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomImport.Image = My.Resources.Resources.dataImport
        Me.ToolCustomImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomImport.Name = "ToolCustomImport"
        Me.ToolCustomImport.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomImport.Text = "Importer"
        Me.ToolCustomImport.ToolTipText = "Importer depuis un fichier CSV..."
        '
        'ToolCustomProSeparator1
        '
        Me.ToolCustomProSeparator1.Name = "ToolCustomProSeparator1"
        Me.ToolCustomProSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolCustomSetDefault
        '
        Me.ToolCustomSetDefault.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomSetDefault.Image = My.Resources.Resources.RedPin
        Me.ToolCustomSetDefault.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomSetDefault.Name = "ToolCustomSetDefault"
        Me.ToolCustomSetDefault.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomSetDefault.ToolTipText = "Enregistre dans les Préféences  le contenu du tableau comme valeur par défaut"
        '
        'ToolCustomDefaultValue
        '
        Me.ToolCustomDefaultValue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomDefaultValue.Image = My.Resources.Resources.dataSelect
        Me.ToolCustomDefaultValue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolCustomDefaultValue.Name = "ToolCustomDefaultValue"
        Me.ToolCustomDefaultValue.Size = New System.Drawing.Size(23, 22)
        Me.ToolCustomDefaultValue.Text = "Personnaliser"
        Me.ToolCustomDefaultValue.ToolTipText = "Enregistrement des Champs personnalisés par défaut..."
        Me.ToolCustomDefaultValue.Visible = False
        '
        'TextInformation
        '
        Me.TextInformation.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextInformation.Location = New System.Drawing.Point(5, 312)
        Me.TextInformation.Multiline = True
        Me.TextInformation.Name = "TextInformation"
        Me.TextInformation.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextInformation.Size = New System.Drawing.Size(553, 148)
        Me.TextInformation.TabIndex = 163
        '
        'TabPageProduct
        '
        Me.TabPageProduct.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPageProduct.Controls.Add(Me.DataGridProductService)
        Me.TabPageProduct.Controls.Add(Me.ToolProductService)
        Me.TabPageProduct.ImageIndex = 2
        Me.TabPageProduct.Location = New System.Drawing.Point(4, 23)
        Me.TabPageProduct.Name = "TabPageProduct"
        Me.TabPageProduct.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPageProduct.Size = New System.Drawing.Size(563, 465)
        Me.TabPageProduct.TabIndex = 2
        Me.TabPageProduct.Text = "Produit et Service"
        '
        'DataGridProductService
        '
        Me.DataGridProductService.AllowUserToAddRows = False
        Me.DataGridProductService.AllowUserToOrderColumns = True
        Me.DataGridProductService.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridProductService.ColumnHeadersHeight = 25
        Me.DataGridProductService.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.DateCreated, Me.DateChanged, Me.InternalRef, Me.LabelProduct, Me.Code, Me.Quantity, Me.Price, Me.Discount, Me.Vat, Me.Total, Me.Category, Me.CategoryList, Me.Description})
        Me.DataGridProductService.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridProductService.Location = New System.Drawing.Point(5, 30)
        Me.DataGridProductService.Name = "DataGridProductService"
        Me.DataGridProductService.ReadOnly = True
        Me.DataGridProductService.RowTemplate.Height = 24
        Me.DataGridProductService.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridProductService.Size = New System.Drawing.Size(553, 430)
        Me.DataGridProductService.TabIndex = 167
        '
        'ID
        '
        Me.ID.Frozen = True
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ID.Visible = False
        '
        'DateCreated
        '
        Me.DateCreated.Frozen = True
        Me.DateCreated.HeaderText = "Created"
        Me.DateCreated.Name = "DateCreated"
        Me.DateCreated.ReadOnly = True
        Me.DateCreated.Visible = False
        '
        'DateChanged
        '
        Me.DateChanged.Frozen = True
        Me.DateChanged.HeaderText = "Changed"
        Me.DateChanged.Name = "DateChanged"
        Me.DateChanged.ReadOnly = True
        Me.DateChanged.Visible = False
        '
        'InternalRef
        '
        Me.InternalRef.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InternalRef.DefaultCellStyle = DataGridViewCellStyle1
        Me.InternalRef.Frozen = True
        Me.InternalRef.HeaderText = "Réf. Interne"
        Me.InternalRef.MinimumWidth = 100
        Me.InternalRef.Name = "InternalRef"
        Me.InternalRef.ReadOnly = True
        Me.InternalRef.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'LabelProduct
        '
        Me.LabelProduct.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LabelProduct.Frozen = True
        Me.LabelProduct.HeaderText = "Désignation"
        Me.LabelProduct.MinimumWidth = 50
        Me.LabelProduct.Name = "LabelProduct"
        Me.LabelProduct.ReadOnly = True
        Me.LabelProduct.Width = 88
        '
        'Code
        '
        Me.Code.Frozen = True
        Me.Code.HeaderText = "Code"
        Me.Code.Name = "Code"
        Me.Code.ReadOnly = True
        '
        'Quantity
        '
        Me.Quantity.HeaderText = "Quantité"
        Me.Quantity.Name = "Quantity"
        Me.Quantity.ReadOnly = True
        '
        'Price
        '
        Me.Price.HeaderText = "P.U."
        Me.Price.Name = "Price"
        Me.Price.ReadOnly = True
        '
        'Discount
        '
        Me.Discount.HeaderText = "Remise -%"
        Me.Discount.Name = "Discount"
        Me.Discount.ReadOnly = True
        '
        'Vat
        '
        Me.Vat.HeaderText = "Taxe +%"
        Me.Vat.Name = "Vat"
        Me.Vat.ReadOnly = True
        '
        'Total
        '
        Me.Total.HeaderText = "Total"
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        '
        'Category
        '
        Me.Category.HeaderText = "Catégorie"
        Me.Category.Name = "Category"
        Me.Category.ReadOnly = True
        '
        'CategoryList
        '
        Me.CategoryList.HeaderText = "CategoryList"
        Me.CategoryList.Name = "CategoryList"
        Me.CategoryList.ReadOnly = True
        Me.CategoryList.Visible = False
        '
        'Description
        '
        Me.Description.HeaderText = "Description"
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        Me.Description.Visible = False
        '
        'ToolProductService
        '
        Me.ToolProductService.BackColor = System.Drawing.Color.Transparent
        Me.ToolProductService.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolLabelAction, Me.ToolProductServiceLabel, Me.ToolProductServiceSelect, Me.ToolSeparatorProductService1, Me.ToolProductServiceAdd, Me.ToolProductServiceChange, Me.ToolProductServiceDuplicate, Me.ToolProductServiceDelete, Me.ToolProductCount, Me.ToolProductServiceClear, Me.ToolSeparatorProductService3, Me.ToolProductServiceExport, Me.ToolProductServiceImport, Me.ToolSeparatorProductService4, Me.ToolProductServiceCategory, Me.ToolSeparatorProductService5, Me.ToolProductServiceSetDefault})
        Me.ToolProductService.Location = New System.Drawing.Point(5, 5)
        Me.ToolProductService.Name = "ToolProductService"
        Me.ToolProductService.Size = New System.Drawing.Size(553, 25)
        Me.ToolProductService.TabIndex = 168
        '
        'ToolLabelAction
        '
        Me.ToolLabelAction.Name = "ToolLabelAction"
        Me.ToolLabelAction.Size = New System.Drawing.Size(0, 22)
        '
        'ToolProductServiceLabel
        '
        Me.ToolProductServiceLabel.Name = "ToolProductServiceLabel"
        Me.ToolProductServiceLabel.Size = New System.Drawing.Size(157, 22)
        Me.ToolProductServiceLabel.Text = "Liste des Produits && Services"
        '
        'ToolProductServiceSelect
        '
        Me.ToolProductServiceSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceSelect.Image = My.Resources.Resources.dataSelect2
        Me.ToolProductServiceSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceSelect.Name = "ToolProductServiceSelect"
        Me.ToolProductServiceSelect.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceSelect.Text = "Choisir"
        Me.ToolProductServiceSelect.ToolTipText = "Ajout d'une nouvelle entrée de la Base Produit et Service..."
        '
        'ToolSeparatorProductService1
        '
        Me.ToolSeparatorProductService1.Name = "ToolSeparatorProductService1"
        Me.ToolSeparatorProductService1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolProductServiceAdd
        '
        Me.ToolProductServiceAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceAdd.Image = My.Resources.Resources.AddTable
        Me.ToolProductServiceAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceAdd.Name = "ToolProductServiceAdd"
        Me.ToolProductServiceAdd.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceAdd.Text = "Ajouter"
        Me.ToolProductServiceAdd.ToolTipText = "Ajout d'une nouvelle entrée..."
        '
        'ToolProductServiceChange
        '
        Me.ToolProductServiceChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceChange.Enabled = False
        Me.ToolProductServiceChange.Image = CType(resources.GetObject("ToolProductServiceChange.Image"), System.Drawing.Image)
        Me.ToolProductServiceChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceChange.Name = "ToolProductServiceChange"
        Me.ToolProductServiceChange.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceChange.Text = "Modifier"
        Me.ToolProductServiceChange.ToolTipText = "Modifier la sélection du tableau..."
        '
        'ToolProductServiceDuplicate
        '
        Me.ToolProductServiceDuplicate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceDuplicate.Enabled = False
        Me.ToolProductServiceDuplicate.Image = My.Resources.Resources.Duplicate
        Me.ToolProductServiceDuplicate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceDuplicate.Name = "ToolProductServiceDuplicate"
        Me.ToolProductServiceDuplicate.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceDuplicate.Text = "Dupliquer"
        Me.ToolProductServiceDuplicate.ToolTipText = "Dupliquer l'enregistrement sélectionné"
        '
        'ToolProductServiceDelete
        '
        Me.ToolProductServiceDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceDelete.Enabled = False
        Me.ToolProductServiceDelete.Image = CType(resources.GetObject("ToolProductServiceDelete.Image"), System.Drawing.Image)
        Me.ToolProductServiceDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceDelete.Name = "ToolProductServiceDelete"
        Me.ToolProductServiceDelete.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceDelete.Text = "Supprimer"
        Me.ToolProductServiceDelete.ToolTipText = "Supprimer les entrées sélectionnées..."
        '
        'ToolProductCount
        '
        Me.ToolProductCount.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolProductCount.Name = "ToolProductCount"
        Me.ToolProductCount.Size = New System.Drawing.Size(13, 22)
        Me.ToolProductCount.Text = "0"
        '
        'ToolProductServiceClear
        '
        Me.ToolProductServiceClear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolProductServiceClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceClear.Enabled = False
        Me.ToolProductServiceClear.Image = CType(resources.GetObject("ToolProductServiceClear.Image"), System.Drawing.Image)
        Me.ToolProductServiceClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceClear.Name = "ToolProductServiceClear"
        Me.ToolProductServiceClear.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceClear.Text = "Vider"
        Me.ToolProductServiceClear.ToolTipText = "Supprimer toutes les entrées du tableau..."
        '
        'ToolSeparatorProductService3
        '
        Me.ToolSeparatorProductService3.Name = "ToolSeparatorProductService3"
        Me.ToolSeparatorProductService3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolProductServiceExport
        '
        Me.ToolProductServiceExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceExport.Enabled = False
        Me.ToolProductServiceExport.Image = My.Resources.Resources.dataExport
        Me.ToolProductServiceExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceExport.Name = "ToolProductServiceExport"
        Me.ToolProductServiceExport.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceExport.Text = "Exporter"
        Me.ToolProductServiceExport.ToolTipText = "Exporter vers un fichier CSV..."
        '
        'ToolProductServiceImport
        '
        Me.ToolProductServiceImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceImport.Image = My.Resources.Resources.dataImport
        Me.ToolProductServiceImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceImport.Name = "ToolProductServiceImport"
        Me.ToolProductServiceImport.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceImport.Text = "Importer"
        Me.ToolProductServiceImport.ToolTipText = "Importer depuis un fichier CSV..."
        '
        'ToolSeparatorProductService4
        '
        Me.ToolSeparatorProductService4.Name = "ToolSeparatorProductService4"
        Me.ToolSeparatorProductService4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolProductServiceCategory
        '
        Me.ToolProductServiceCategory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceCategory.Image = CType(resources.GetObject("ToolProductServiceCategory.Image"), System.Drawing.Image)
        Me.ToolProductServiceCategory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceCategory.Name = "ToolProductServiceCategory"
        Me.ToolProductServiceCategory.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceCategory.Text = "Editer"
        Me.ToolProductServiceCategory.ToolTipText = "Edition des Catégories Produit & Service"
        '
        'ToolSeparatorProductService5
        '
        Me.ToolSeparatorProductService5.Name = "ToolSeparatorProductService5"
        Me.ToolSeparatorProductService5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolProductServiceSetDefault
        '
        Me.ToolProductServiceSetDefault.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolProductServiceSetDefault.Image = My.Resources.Resources.RedPin
        Me.ToolProductServiceSetDefault.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolProductServiceSetDefault.Name = "ToolProductServiceSetDefault"
        Me.ToolProductServiceSetDefault.Size = New System.Drawing.Size(23, 22)
        Me.ToolProductServiceSetDefault.ToolTipText = "Conserve les Produits et Services du tableau comme les valeurs par défaut"
        '
        'TabPageTax
        '
        Me.TabPageTax.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPageTax.Controls.Add(Me.ButtonTaxSetDefault)
        Me.TabPageTax.Controls.Add(Me.GroupOtherCost)
        Me.TabPageTax.Controls.Add(Me.GroupSpecialTax)
        Me.TabPageTax.ImageIndex = 4
        Me.TabPageTax.Location = New System.Drawing.Point(4, 23)
        Me.TabPageTax.Name = "TabPageTax"
        Me.TabPageTax.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPageTax.Size = New System.Drawing.Size(563, 465)
        Me.TabPageTax.TabIndex = 3
        Me.TabPageTax.Text = "Taxes, Frais, Assurance, ..."
        '
        'GroupOtherCost
        '
        Me.GroupOtherCost.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupOtherCost.BackColor = System.Drawing.Color.Transparent
        Me.GroupOtherCost.Controls.Add(Me.TextDelivryAmountTax)
        Me.GroupOtherCost.Controls.Add(Me.TextDelivryTaxLabel)
        Me.GroupOtherCost.Controls.Add(Me.CheckDelivryTax)
        Me.GroupOtherCost.Controls.Add(Me.TextDelivryTaxPercent)
        Me.GroupOtherCost.Controls.Add(Me.PictureBoxDeposit)
        Me.GroupOtherCost.Controls.Add(Me.PictureBoxOtherCost)
        Me.GroupOtherCost.Controls.Add(Me.TextDeposit)
        Me.GroupOtherCost.Controls.Add(Me.PictureBoxInsurance)
        Me.GroupOtherCost.Controls.Add(Me.TextOtherCost)
        Me.GroupOtherCost.Controls.Add(Me.PictureBoxDelivry)
        Me.GroupOtherCost.Controls.Add(Me.LabelDelivryCost)
        Me.GroupOtherCost.Controls.Add(Me.LabelInsurance)
        Me.GroupOtherCost.Controls.Add(Me.TextDepositTotal)
        Me.GroupOtherCost.Controls.Add(Me.TextOtherCostTotal)
        Me.GroupOtherCost.Controls.Add(Me.TextDelivryCostTotal)
        Me.GroupOtherCost.Controls.Add(Me.TextInsuranceTotal)
        Me.GroupOtherCost.Controls.Add(Me.CheckDeposit)
        Me.GroupOtherCost.Controls.Add(Me.TextDepositAmount)
        Me.GroupOtherCost.Controls.Add(Me.TextDepositPercent)
        Me.GroupOtherCost.Controls.Add(Me.CheckOtherCost)
        Me.GroupOtherCost.Controls.Add(Me.TextOtherCostAmount)
        Me.GroupOtherCost.Controls.Add(Me.TextOtherCostPercent)
        Me.GroupOtherCost.Controls.Add(Me.CheckDelivryCost)
        Me.GroupOtherCost.Controls.Add(Me.TextDelivryCostAmount)
        Me.GroupOtherCost.Controls.Add(Me.TextDelivryCostPercent)
        Me.GroupOtherCost.Controls.Add(Me.CheckInsurance)
        Me.GroupOtherCost.Controls.Add(Me.TextInsuranceAmount)
        Me.GroupOtherCost.Controls.Add(Me.TextInsurancePercent)
        Me.GroupOtherCost.Location = New System.Drawing.Point(15, 150)
        Me.GroupOtherCost.Name = "GroupOtherCost"
        Me.GroupOtherCost.Size = New System.Drawing.Size(532, 283)
        Me.GroupOtherCost.TabIndex = 199
        Me.GroupOtherCost.TabStop = False
        '
        'TextDelivryAmountTax
        '
        Me.TextDelivryAmountTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDelivryAmountTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDelivryAmountTax.Location = New System.Drawing.Point(404, 93)
        Me.TextDelivryAmountTax.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDelivryAmountTax.Name = "TextDelivryAmountTax"
        Me.TextDelivryAmountTax.ReadOnly = True
        Me.TextDelivryAmountTax.Size = New System.Drawing.Size(120, 19)
        Me.TextDelivryAmountTax.TabIndex = 200
        Me.TextDelivryAmountTax.Text = "0,00"
        Me.TextDelivryAmountTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckDelivryTax
        '
        Me.CheckDelivryTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckDelivryTax.AutoSize = True
        Me.CheckDelivryTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDelivryTax.Location = New System.Drawing.Point(370, 94)
        Me.CheckDelivryTax.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDelivryTax.Name = "CheckDelivryTax"
        Me.CheckDelivryTax.Size = New System.Drawing.Size(34, 17)
        Me.CheckDelivryTax.TabIndex = 198
        Me.CheckDelivryTax.Text = "%"
        Me.CheckDelivryTax.UseVisualStyleBackColor = True
        '
        'TextDelivryTaxPercent
        '
        Me.TextDelivryTaxPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDelivryTaxPercent.Enabled = False
        Me.TextDelivryTaxPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDelivryTaxPercent.Location = New System.Drawing.Point(322, 93)
        Me.TextDelivryTaxPercent.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDelivryTaxPercent.Name = "TextDelivryTaxPercent"
        Me.TextDelivryTaxPercent.Size = New System.Drawing.Size(44, 19)
        Me.TextDelivryTaxPercent.TabIndex = 197
        Me.TextDelivryTaxPercent.Text = "20,00"
        Me.TextDelivryTaxPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBoxDeposit
        '
        Me.PictureBoxDeposit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxDeposit.Image = CType(resources.GetObject("PictureBoxDeposit.Image"), System.Drawing.Image)
        Me.PictureBoxDeposit.Location = New System.Drawing.Point(388, 255)
        Me.PictureBoxDeposit.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBoxDeposit.Name = "PictureBoxDeposit"
        Me.PictureBoxDeposit.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxDeposit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxDeposit.TabIndex = 196
        Me.PictureBoxDeposit.TabStop = False
        '
        'PictureBoxOtherCost
        '
        Me.PictureBoxOtherCost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxOtherCost.Image = CType(resources.GetObject("PictureBoxOtherCost.Image"), System.Drawing.Image)
        Me.PictureBoxOtherCost.Location = New System.Drawing.Point(388, 196)
        Me.PictureBoxOtherCost.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBoxOtherCost.Name = "PictureBoxOtherCost"
        Me.PictureBoxOtherCost.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxOtherCost.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxOtherCost.TabIndex = 195
        Me.PictureBoxOtherCost.TabStop = False
        '
        'TextDeposit
        '
        Me.TextDeposit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDeposit.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDeposit.Location = New System.Drawing.Point(12, 231)
        Me.TextDeposit.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDeposit.Name = "TextDeposit"
        Me.TextDeposit.Size = New System.Drawing.Size(362, 19)
        Me.TextDeposit.TabIndex = 185
        Me.TextDeposit.Text = "Arrhes versées"
        Me.TextDeposit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBoxInsurance
        '
        Me.PictureBoxInsurance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxInsurance.Image = CType(resources.GetObject("PictureBoxInsurance.Image"), System.Drawing.Image)
        Me.PictureBoxInsurance.Location = New System.Drawing.Point(388, 43)
        Me.PictureBoxInsurance.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBoxInsurance.Name = "PictureBoxInsurance"
        Me.PictureBoxInsurance.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxInsurance.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxInsurance.TabIndex = 194
        Me.PictureBoxInsurance.TabStop = False
        '
        'TextOtherCost
        '
        Me.TextOtherCost.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextOtherCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextOtherCost.Location = New System.Drawing.Point(12, 173)
        Me.TextOtherCost.Margin = New System.Windows.Forms.Padding(2)
        Me.TextOtherCost.Name = "TextOtherCost"
        Me.TextOtherCost.Size = New System.Drawing.Size(362, 19)
        Me.TextOtherCost.TabIndex = 180
        Me.TextOtherCost.Text = "Frais de service Paypal"
        Me.TextOtherCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBoxDelivry
        '
        Me.PictureBoxDelivry.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxDelivry.Image = CType(resources.GetObject("PictureBoxDelivry.Image"), System.Drawing.Image)
        Me.PictureBoxDelivry.Location = New System.Drawing.Point(388, 117)
        Me.PictureBoxDelivry.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBoxDelivry.Name = "PictureBoxDelivry"
        Me.PictureBoxDelivry.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxDelivry.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxDelivry.TabIndex = 193
        Me.PictureBoxDelivry.TabStop = False
        '
        'LabelDelivryCost
        '
        Me.LabelDelivryCost.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDelivryCost.AutoEllipsis = True
        Me.LabelDelivryCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDelivryCost.Location = New System.Drawing.Point(12, 72)
        Me.LabelDelivryCost.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelDelivryCost.Name = "LabelDelivryCost"
        Me.LabelDelivryCost.Size = New System.Drawing.Size(361, 19)
        Me.LabelDelivryCost.TabIndex = 172
        Me.LabelDelivryCost.Text = "Frais de livraison"
        Me.LabelDelivryCost.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelInsurance
        '
        Me.LabelInsurance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelInsurance.AutoEllipsis = True
        Me.LabelInsurance.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInsurance.Location = New System.Drawing.Point(15, 23)
        Me.LabelInsurance.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelInsurance.Name = "LabelInsurance"
        Me.LabelInsurance.Size = New System.Drawing.Size(358, 19)
        Me.LabelInsurance.TabIndex = 167
        Me.LabelInsurance.Text = "Assurance"
        Me.LabelInsurance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextDepositTotal
        '
        Me.TextDepositTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDepositTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDepositTotal.Location = New System.Drawing.Point(404, 252)
        Me.TextDepositTotal.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDepositTotal.Name = "TextDepositTotal"
        Me.TextDepositTotal.ReadOnly = True
        Me.TextDepositTotal.Size = New System.Drawing.Size(120, 19)
        Me.TextDepositTotal.TabIndex = 192
        Me.TextDepositTotal.Text = "0,00"
        Me.TextDepositTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextOtherCostTotal
        '
        Me.TextOtherCostTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextOtherCostTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextOtherCostTotal.Location = New System.Drawing.Point(404, 195)
        Me.TextOtherCostTotal.Margin = New System.Windows.Forms.Padding(2)
        Me.TextOtherCostTotal.Name = "TextOtherCostTotal"
        Me.TextOtherCostTotal.ReadOnly = True
        Me.TextOtherCostTotal.Size = New System.Drawing.Size(120, 19)
        Me.TextOtherCostTotal.TabIndex = 190
        Me.TextOtherCostTotal.Text = "0,00"
        Me.TextOtherCostTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckDeposit
        '
        Me.CheckDeposit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckDeposit.AutoSize = True
        Me.CheckDeposit.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDeposit.Location = New System.Drawing.Point(425, 232)
        Me.CheckDeposit.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDeposit.Name = "CheckDeposit"
        Me.CheckDeposit.Size = New System.Drawing.Size(34, 17)
        Me.CheckDeposit.TabIndex = 184
        Me.CheckDeposit.Text = "%"
        Me.CheckDeposit.UseVisualStyleBackColor = True
        '
        'TextDepositAmount
        '
        Me.TextDepositAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDepositAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDepositAmount.Location = New System.Drawing.Point(467, 231)
        Me.TextDepositAmount.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDepositAmount.Name = "TextDepositAmount"
        Me.TextDepositAmount.Size = New System.Drawing.Size(56, 19)
        Me.TextDepositAmount.TabIndex = 183
        Me.TextDepositAmount.Text = "0,00"
        Me.TextDepositAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextDepositPercent
        '
        Me.TextDepositPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDepositPercent.Enabled = False
        Me.TextDepositPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDepositPercent.Location = New System.Drawing.Point(377, 231)
        Me.TextDepositPercent.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDepositPercent.Name = "TextDepositPercent"
        Me.TextDepositPercent.Size = New System.Drawing.Size(44, 19)
        Me.TextDepositPercent.TabIndex = 181
        Me.TextDepositPercent.Text = "0,00"
        Me.TextDepositPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckOtherCost
        '
        Me.CheckOtherCost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckOtherCost.AutoSize = True
        Me.CheckOtherCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOtherCost.Location = New System.Drawing.Point(425, 174)
        Me.CheckOtherCost.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckOtherCost.Name = "CheckOtherCost"
        Me.CheckOtherCost.Size = New System.Drawing.Size(34, 17)
        Me.CheckOtherCost.TabIndex = 179
        Me.CheckOtherCost.Text = "%"
        Me.CheckOtherCost.UseVisualStyleBackColor = True
        '
        'TextOtherCostAmount
        '
        Me.TextOtherCostAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextOtherCostAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextOtherCostAmount.Location = New System.Drawing.Point(467, 173)
        Me.TextOtherCostAmount.Margin = New System.Windows.Forms.Padding(2)
        Me.TextOtherCostAmount.Name = "TextOtherCostAmount"
        Me.TextOtherCostAmount.Size = New System.Drawing.Size(56, 19)
        Me.TextOtherCostAmount.TabIndex = 178
        Me.TextOtherCostAmount.Text = "0,00"
        Me.TextOtherCostAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextOtherCostPercent
        '
        Me.TextOtherCostPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextOtherCostPercent.Enabled = False
        Me.TextOtherCostPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextOtherCostPercent.Location = New System.Drawing.Point(377, 173)
        Me.TextOtherCostPercent.Margin = New System.Windows.Forms.Padding(2)
        Me.TextOtherCostPercent.Name = "TextOtherCostPercent"
        Me.TextOtherCostPercent.Size = New System.Drawing.Size(44, 19)
        Me.TextOtherCostPercent.TabIndex = 176
        Me.TextOtherCostPercent.Text = "0,00"
        Me.TextOtherCostPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckDelivryCost
        '
        Me.CheckDelivryCost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckDelivryCost.AutoSize = True
        Me.CheckDelivryCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDelivryCost.Location = New System.Drawing.Point(425, 71)
        Me.CheckDelivryCost.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckDelivryCost.Name = "CheckDelivryCost"
        Me.CheckDelivryCost.Size = New System.Drawing.Size(34, 17)
        Me.CheckDelivryCost.TabIndex = 175
        Me.CheckDelivryCost.Text = "%"
        Me.CheckDelivryCost.UseVisualStyleBackColor = True
        '
        'TextDelivryCostAmount
        '
        Me.TextDelivryCostAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDelivryCostAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDelivryCostAmount.Location = New System.Drawing.Point(467, 70)
        Me.TextDelivryCostAmount.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDelivryCostAmount.Name = "TextDelivryCostAmount"
        Me.TextDelivryCostAmount.Size = New System.Drawing.Size(56, 19)
        Me.TextDelivryCostAmount.TabIndex = 174
        Me.TextDelivryCostAmount.Text = "0,00"
        Me.TextDelivryCostAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextDelivryCostPercent
        '
        Me.TextDelivryCostPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextDelivryCostPercent.Enabled = False
        Me.TextDelivryCostPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextDelivryCostPercent.Location = New System.Drawing.Point(377, 70)
        Me.TextDelivryCostPercent.Margin = New System.Windows.Forms.Padding(2)
        Me.TextDelivryCostPercent.Name = "TextDelivryCostPercent"
        Me.TextDelivryCostPercent.Size = New System.Drawing.Size(44, 19)
        Me.TextDelivryCostPercent.TabIndex = 171
        Me.TextDelivryCostPercent.Text = "0,00"
        Me.TextDelivryCostPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckInsurance
        '
        Me.CheckInsurance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckInsurance.AutoSize = True
        Me.CheckInsurance.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckInsurance.Location = New System.Drawing.Point(425, 22)
        Me.CheckInsurance.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckInsurance.Name = "CheckInsurance"
        Me.CheckInsurance.Size = New System.Drawing.Size(34, 17)
        Me.CheckInsurance.TabIndex = 170
        Me.CheckInsurance.Text = "%"
        Me.CheckInsurance.UseVisualStyleBackColor = True
        '
        'TextInsuranceAmount
        '
        Me.TextInsuranceAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextInsuranceAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextInsuranceAmount.Location = New System.Drawing.Point(467, 21)
        Me.TextInsuranceAmount.Margin = New System.Windows.Forms.Padding(2)
        Me.TextInsuranceAmount.Name = "TextInsuranceAmount"
        Me.TextInsuranceAmount.Size = New System.Drawing.Size(56, 19)
        Me.TextInsuranceAmount.TabIndex = 169
        Me.TextInsuranceAmount.Text = "0,00"
        Me.TextInsuranceAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextInsurancePercent
        '
        Me.TextInsurancePercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextInsurancePercent.Enabled = False
        Me.TextInsurancePercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextInsurancePercent.Location = New System.Drawing.Point(377, 21)
        Me.TextInsurancePercent.Margin = New System.Windows.Forms.Padding(2)
        Me.TextInsurancePercent.Name = "TextInsurancePercent"
        Me.TextInsurancePercent.Size = New System.Drawing.Size(44, 19)
        Me.TextInsurancePercent.TabIndex = 166
        Me.TextInsurancePercent.Text = "0,00"
        Me.TextInsurancePercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupSpecialTax
        '
        Me.GroupSpecialTax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupSpecialTax.BackColor = System.Drawing.Color.Transparent
        Me.GroupSpecialTax.Controls.Add(Me.PictureBoxSpecialTax)
        Me.GroupSpecialTax.Controls.Add(Me.CheckSpecialTaxOver)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTaxAmount3)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTaxAmount1)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTaxAmount2)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTaxAmount)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTaxLabel3)
        Me.GroupSpecialTax.Controls.Add(Me.CheckSpecialTax3)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTax3)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTaxLabel2)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTaxLabel1)
        Me.GroupSpecialTax.Controls.Add(Me.CheckSpecialTax2)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTax2)
        Me.GroupSpecialTax.Controls.Add(Me.CheckSpecialTax1)
        Me.GroupSpecialTax.Controls.Add(Me.TextSpecialTax1)
        Me.GroupSpecialTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupSpecialTax.Location = New System.Drawing.Point(15, 17)
        Me.GroupSpecialTax.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupSpecialTax.Name = "GroupSpecialTax"
        Me.GroupSpecialTax.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupSpecialTax.Size = New System.Drawing.Size(532, 128)
        Me.GroupSpecialTax.TabIndex = 0
        Me.GroupSpecialTax.TabStop = False
        Me.GroupSpecialTax.Text = " Taxes spécifiques globales "
        '
        'PictureBoxSpecialTax
        '
        Me.PictureBoxSpecialTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxSpecialTax.Image = CType(resources.GetObject("PictureBoxSpecialTax.Image"), System.Drawing.Image)
        Me.PictureBoxSpecialTax.Location = New System.Drawing.Point(408, 102)
        Me.PictureBoxSpecialTax.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBoxSpecialTax.Name = "PictureBoxSpecialTax"
        Me.PictureBoxSpecialTax.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxSpecialTax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxSpecialTax.TabIndex = 195
        Me.PictureBoxSpecialTax.TabStop = False
        '
        'CheckSpecialTaxOver
        '
        Me.CheckSpecialTaxOver.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSpecialTaxOver.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckSpecialTaxOver.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSpecialTaxOver.Location = New System.Drawing.Point(14, 102)
        Me.CheckSpecialTaxOver.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckSpecialTaxOver.Name = "CheckSpecialTaxOver"
        Me.CheckSpecialTaxOver.Size = New System.Drawing.Size(387, 17)
        Me.CheckSpecialTaxOver.TabIndex = 181
        Me.CheckSpecialTaxOver.Text = "Taxer les Taxes"
        Me.CheckSpecialTaxOver.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckSpecialTaxOver.UseVisualStyleBackColor = True
        Me.CheckSpecialTaxOver.Visible = False
        '
        'TextSpecialTaxAmount3
        '
        Me.TextSpecialTaxAmount3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTaxAmount3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTaxAmount3.Location = New System.Drawing.Point(424, 72)
        Me.TextSpecialTaxAmount3.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTaxAmount3.Name = "TextSpecialTaxAmount3"
        Me.TextSpecialTaxAmount3.ReadOnly = True
        Me.TextSpecialTaxAmount3.Size = New System.Drawing.Size(100, 19)
        Me.TextSpecialTaxAmount3.TabIndex = 180
        Me.TextSpecialTaxAmount3.Text = "0,00"
        Me.TextSpecialTaxAmount3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextSpecialTaxAmount1
        '
        Me.TextSpecialTaxAmount1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTaxAmount1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTaxAmount1.Location = New System.Drawing.Point(424, 26)
        Me.TextSpecialTaxAmount1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTaxAmount1.Name = "TextSpecialTaxAmount1"
        Me.TextSpecialTaxAmount1.ReadOnly = True
        Me.TextSpecialTaxAmount1.Size = New System.Drawing.Size(100, 19)
        Me.TextSpecialTaxAmount1.TabIndex = 179
        Me.TextSpecialTaxAmount1.Text = "0,00"
        Me.TextSpecialTaxAmount1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextSpecialTaxAmount2
        '
        Me.TextSpecialTaxAmount2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTaxAmount2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTaxAmount2.Location = New System.Drawing.Point(424, 49)
        Me.TextSpecialTaxAmount2.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTaxAmount2.Name = "TextSpecialTaxAmount2"
        Me.TextSpecialTaxAmount2.ReadOnly = True
        Me.TextSpecialTaxAmount2.Size = New System.Drawing.Size(100, 19)
        Me.TextSpecialTaxAmount2.TabIndex = 177
        Me.TextSpecialTaxAmount2.Text = "0,00"
        Me.TextSpecialTaxAmount2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckSpecialTax3
        '
        Me.CheckSpecialTax3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSpecialTax3.AutoSize = True
        Me.CheckSpecialTax3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSpecialTax3.Location = New System.Drawing.Point(388, 73)
        Me.CheckSpecialTax3.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckSpecialTax3.Name = "CheckSpecialTax3"
        Me.CheckSpecialTax3.Size = New System.Drawing.Size(34, 17)
        Me.CheckSpecialTax3.TabIndex = 173
        Me.CheckSpecialTax3.Text = "%"
        Me.CheckSpecialTax3.UseVisualStyleBackColor = True
        '
        'TextSpecialTax3
        '
        Me.TextSpecialTax3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTax3.Enabled = False
        Me.TextSpecialTax3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTax3.Location = New System.Drawing.Point(340, 72)
        Me.TextSpecialTax3.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTax3.Name = "TextSpecialTax3"
        Me.TextSpecialTax3.Size = New System.Drawing.Size(44, 19)
        Me.TextSpecialTax3.TabIndex = 172
        Me.TextSpecialTax3.Text = "19,60"
        Me.TextSpecialTax3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckSpecialTax2
        '
        Me.CheckSpecialTax2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSpecialTax2.AutoSize = True
        Me.CheckSpecialTax2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSpecialTax2.Location = New System.Drawing.Point(388, 50)
        Me.CheckSpecialTax2.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckSpecialTax2.Name = "CheckSpecialTax2"
        Me.CheckSpecialTax2.Size = New System.Drawing.Size(34, 17)
        Me.CheckSpecialTax2.TabIndex = 169
        Me.CheckSpecialTax2.Text = "%"
        Me.CheckSpecialTax2.UseVisualStyleBackColor = True
        '
        'TextSpecialTax2
        '
        Me.TextSpecialTax2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTax2.Enabled = False
        Me.TextSpecialTax2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTax2.Location = New System.Drawing.Point(340, 50)
        Me.TextSpecialTax2.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTax2.Name = "TextSpecialTax2"
        Me.TextSpecialTax2.Size = New System.Drawing.Size(44, 19)
        Me.TextSpecialTax2.TabIndex = 168
        Me.TextSpecialTax2.Text = "5,50"
        Me.TextSpecialTax2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckSpecialTax1
        '
        Me.CheckSpecialTax1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckSpecialTax1.AutoSize = True
        Me.CheckSpecialTax1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSpecialTax1.Location = New System.Drawing.Point(388, 28)
        Me.CheckSpecialTax1.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckSpecialTax1.Name = "CheckSpecialTax1"
        Me.CheckSpecialTax1.Size = New System.Drawing.Size(34, 17)
        Me.CheckSpecialTax1.TabIndex = 167
        Me.CheckSpecialTax1.Text = "%"
        Me.CheckSpecialTax1.UseVisualStyleBackColor = True
        '
        'TextSpecialTax1
        '
        Me.TextSpecialTax1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSpecialTax1.Enabled = False
        Me.TextSpecialTax1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSpecialTax1.Location = New System.Drawing.Point(340, 26)
        Me.TextSpecialTax1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextSpecialTax1.Name = "TextSpecialTax1"
        Me.TextSpecialTax1.Size = New System.Drawing.Size(44, 19)
        Me.TextSpecialTax1.TabIndex = 166
        Me.TextSpecialTax1.Text = "2,10"
        Me.TextSpecialTax1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabPageNote
        '
        Me.TabPageNote.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPageNote.Controls.Add(Me.TextPrivateNotes)
        Me.TabPageNote.Controls.Add(Me.ToolBarPrivate)
        Me.TabPageNote.ImageIndex = 5
        Me.TabPageNote.Location = New System.Drawing.Point(4, 23)
        Me.TabPageNote.Name = "TabPageNote"
        Me.TabPageNote.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPageNote.Size = New System.Drawing.Size(563, 465)
        Me.TabPageNote.TabIndex = 4
        Me.TabPageNote.Text = "Note"
        '
        'TextPrivateNotes
        '
        Me.TextPrivateNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextPrivateNotes.Location = New System.Drawing.Point(5, 30)
        Me.TextPrivateNotes.Margin = New System.Windows.Forms.Padding(2)
        Me.TextPrivateNotes.Multiline = True
        Me.TextPrivateNotes.Name = "TextPrivateNotes"
        Me.TextPrivateNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextPrivateNotes.Size = New System.Drawing.Size(553, 430)
        Me.TextPrivateNotes.TabIndex = 168
        '
        'ToolBarPrivate
        '
        Me.ToolBarPrivate.BackColor = System.Drawing.Color.Transparent
        Me.ToolBarPrivate.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarPrivateLabel, Me.ToolBarPrivateFile})
        Me.ToolBarPrivate.Location = New System.Drawing.Point(5, 5)
        Me.ToolBarPrivate.Name = "ToolBarPrivate"
        Me.ToolBarPrivate.Size = New System.Drawing.Size(553, 25)
        Me.ToolBarPrivate.TabIndex = 169
        '
        'ToolBarPrivateLabel
        '
        Me.ToolBarPrivateLabel.Name = "ToolBarPrivateLabel"
        Me.ToolBarPrivateLabel.Size = New System.Drawing.Size(105, 22)
        Me.ToolBarPrivateLabel.Text = "Notes particulières"
        '
        'ToolBarPrivateFile
        '
        Me.ToolBarPrivateFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBarPrivateFile.Image = My.Resources.Resources.DataNew
        Me.ToolBarPrivateFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBarPrivateFile.Name = "ToolBarPrivateFile"
        Me.ToolBarPrivateFile.Size = New System.Drawing.Size(23, 22)
        Me.ToolBarPrivateFile.Text = "Insérer"
        Me.ToolBarPrivateFile.ToolTipText = "Insérer le contenu d'un fichier texte..."
        '
        'ImageListTab
        '
        Me.ImageListTab.ImageStream = CType(resources.GetObject("ImageListTab.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListTab.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListTab.Images.SetKeyName(0, "Address")
        Me.ImageListTab.Images.SetKeyName(1, "Other")
        Me.ImageListTab.Images.SetKeyName(2, "shopping")
        Me.ImageListTab.Images.SetKeyName(3, "Euro")
        Me.ImageListTab.Images.SetKeyName(4, "Calculator")
        Me.ImageListTab.Images.SetKeyName(5, "note")
        '
        'CheckReminder
        '
        Me.CheckReminder.AutoEllipsis = True
        Me.CheckReminder.Location = New System.Drawing.Point(204, 142)
        Me.CheckReminder.Name = "CheckReminder"
        Me.CheckReminder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckReminder.Size = New System.Drawing.Size(123, 19)
        Me.CheckReminder.TabIndex = 139
        Me.CheckReminder.Text = "Marque de rappel"
        Me.CheckReminder.UseVisualStyleBackColor = True
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Location = New System.Drawing.Point(0, 528)
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(966, 22)
        Me.StatusInfobar.TabIndex = 140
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
        'ToolBarCommand
        '
        Me.ToolBarCommand.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolBarCommand.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarCommand.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Cancel_Button, Me.OK_Button, Me.ToolBarCommandSeparator})
        Me.ToolBarCommand.Location = New System.Drawing.Point(0, 0)
        Me.ToolBarCommand.Name = "ToolBarCommand"
        Me.ToolBarCommand.Size = New System.Drawing.Size(54, 528)
        Me.ToolBarCommand.TabIndex = 141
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
        'ToolBarInvoice
        '
        Me.ToolBarInvoice.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarInvoice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelCategory, Me.ListInvoiceCategory, Me.ButtonCategory, Me.ToolBarInvoiceSeparator1, Me.LabelInvoiceType, Me.ListInvoiceType, Me.LabelInvoiceStatus, Me.ListInvoiceStatus, Me.ValueDateChange, Me.ToolBarInvoiceSeparator2, Me.ValueDateCreate, Me.ToolBarInvoiceSeparator3, Me.ButtonSetDefault})
        Me.ToolBarInvoice.Location = New System.Drawing.Point(54, 0)
        Me.ToolBarInvoice.Name = "ToolBarInvoice"
        Me.ToolBarInvoice.Size = New System.Drawing.Size(912, 25)
        Me.ToolBarInvoice.TabIndex = 142
        Me.ToolBarInvoice.TabStop = True
        '
        'LabelCategory
        '
        Me.LabelCategory.AutoToolTip = True
        Me.LabelCategory.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCategory.Name = "LabelCategory"
        Me.LabelCategory.Size = New System.Drawing.Size(113, 22)
        Me.LabelCategory.Text = "Catégorie principale"
        '
        'ListInvoiceCategory
        '
        Me.ListInvoiceCategory.AutoSize = False
        Me.ListInvoiceCategory.AutoToolTip = True
        Me.ListInvoiceCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListInvoiceCategory.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ListInvoiceCategory.Name = "ListInvoiceCategory"
        Me.ListInvoiceCategory.Size = New System.Drawing.Size(150, 23)
        '
        'ButtonCategory
        '
        Me.ButtonCategory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonCategory.Image = My.Resources.Resources.Category
        Me.ButtonCategory.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonCategory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonCategory.Name = "ButtonCategory"
        Me.ButtonCategory.Size = New System.Drawing.Size(23, 22)
        Me.ButtonCategory.Text = "Catégorie"
        '
        'ToolBarInvoiceSeparator1
        '
        Me.ToolBarInvoiceSeparator1.Name = "ToolBarInvoiceSeparator1"
        Me.ToolBarInvoiceSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'LabelInvoiceType
        '
        Me.LabelInvoiceType.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInvoiceType.Name = "LabelInvoiceType"
        Me.LabelInvoiceType.Size = New System.Drawing.Size(34, 22)
        Me.LabelInvoiceType.Text = "Type"
        '
        'ListInvoiceType
        '
        Me.ListInvoiceType.AutoSize = False
        Me.ListInvoiceType.AutoToolTip = True
        Me.ListInvoiceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListInvoiceType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ListInvoiceType.Name = "ListInvoiceType"
        Me.ListInvoiceType.Size = New System.Drawing.Size(80, 23)
        '
        'LabelInvoiceStatus
        '
        Me.LabelInvoiceStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInvoiceStatus.Name = "LabelInvoiceStatus"
        Me.LabelInvoiceStatus.Size = New System.Drawing.Size(42, 22)
        Me.LabelInvoiceStatus.Text = "Statut"
        '
        'ListInvoiceStatus
        '
        Me.ListInvoiceStatus.AutoSize = False
        Me.ListInvoiceStatus.AutoToolTip = True
        Me.ListInvoiceStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ListInvoiceStatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ListInvoiceStatus.Name = "ListInvoiceStatus"
        Me.ListInvoiceStatus.Size = New System.Drawing.Size(90, 23)
        '
        'ValueDateChange
        '
        Me.ValueDateChange.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ValueDateChange.BackColor = System.Drawing.Color.Transparent
        Me.ValueDateChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ValueDateChange.Margin = New System.Windows.Forms.Padding(0)
        Me.ValueDateChange.Name = "ValueDateChange"
        Me.ValueDateChange.Size = New System.Drawing.Size(65, 25)
        Me.ValueDateChange.Text = "01/01/2012"
        Me.ValueDateChange.ToolTipText = "Date de Modification"
        '
        'ToolBarInvoiceSeparator2
        '
        Me.ToolBarInvoiceSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolBarInvoiceSeparator2.Name = "ToolBarInvoiceSeparator2"
        Me.ToolBarInvoiceSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ValueDateCreate
        '
        Me.ValueDateCreate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ValueDateCreate.BackColor = System.Drawing.Color.Transparent
        Me.ValueDateCreate.Margin = New System.Windows.Forms.Padding(0)
        Me.ValueDateCreate.Name = "ValueDateCreate"
        Me.ValueDateCreate.Size = New System.Drawing.Size(65, 25)
        Me.ValueDateCreate.Text = "01/01/2012"
        Me.ValueDateCreate.ToolTipText = "Date de Création"
        '
        'ToolBarInvoiceSeparator3
        '
        Me.ToolBarInvoiceSeparator3.Name = "ToolBarInvoiceSeparator3"
        Me.ToolBarInvoiceSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ButtonSetDefault
        '
        Me.ButtonSetDefault.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonSetDefault.Image = My.Resources.Resources.RedPin
        Me.ButtonSetDefault.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonSetDefault.Name = "ButtonSetDefault"
        Me.ButtonSetDefault.Size = New System.Drawing.Size(23, 22)
        Me.ButtonSetDefault.ToolTipText = "Enregistre les choix des listes comme valeurs par défaut"
        '
        'ColCustomLabel
        '
        Me.ColCustomLabel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColCustomLabel.DefaultCellStyle = DataGridViewCellStyle2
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
        'InvoiceDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(966, 550)
        Me.Controls.Add(Me.TextAmountSpecialTax)
        Me.Controls.Add(Me.ToolBarInvoice)
        Me.Controls.Add(Me.LabelAmountTax)
        Me.Controls.Add(Me.CheckReminder)
        Me.Controls.Add(Me.LabelRef)
        Me.Controls.Add(Me.TextRef)
        Me.Controls.Add(Me.TabInvoiceDetails)
        Me.Controls.Add(Me.CheckDiscountNoTax)
        Me.Controls.Add(Me.CheckPersonal)
        Me.Controls.Add(Me.TextDiscountNoTaxPercent)
        Me.Controls.Add(Me.ToolBarCommand)
        Me.Controls.Add(Me.GroupSum)
        Me.Controls.Add(Me.StatusInfobar)
        Me.Controls.Add(Me.LabelTotalTotal)
        Me.Controls.Add(Me.LabelDateBilling)
        Me.Controls.Add(Me.TextTotalTotal)
        Me.Controls.Add(Me.TextID)
        Me.Controls.Add(Me.LabelDiscountTotaResult)
        Me.Controls.Add(Me.LabelID)
        Me.Controls.Add(Me.TextDiscountTotalResult)
        Me.Controls.Add(Me.TextTitle)
        Me.Controls.Add(Me.CheckDiscountTotal)
        Me.Controls.Add(Me.LabelTitle)
        Me.Controls.Add(Me.TextDiscountTotalAmount)
        Me.Controls.Add(Me.LabelDiscountNoTax)
        Me.Controls.Add(Me.LabelDiscountTotal)
        Me.Controls.Add(Me.TextDiscountNoTaxResult)
        Me.Controls.Add(Me.TextDiscountTotalPercent)
        Me.Controls.Add(Me.LabelDiscountNoTaxResult)
        Me.Controls.Add(Me.TextDiscountNoTaxAmount)
        Me.Controls.Add(Me.TextTotal)
        Me.Controls.Add(Me.ButtonCreateID)
        Me.Controls.Add(Me.LabelTotal)
        Me.Controls.Add(Me.DateTimeBilling)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(810, 530)
        Me.Name = "InvoiceDialog"
        Me.Text = "Edition Facturation"
        Me.GroupSum.ResumeLayout(False)
        Me.GroupSum.PerformLayout()
        CType(Me.PictureLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuPhoto.ResumeLayout(False)
        Me.TabInvoiceDetails.ResumeLayout(False)
        Me.TabPageAdress.ResumeLayout(False)
        Me.TabRecipientDelivry.ResumeLayout(False)
        Me.LabelRecipient.ResumeLayout(False)
        Me.PanelRecipient.ResumeLayout(False)
        Me.PanelRecipient.PerformLayout()
        Me.ToolRecipient.ResumeLayout(False)
        Me.ToolRecipient.PerformLayout()
        Me.ToolRecipientContent.ResumeLayout(False)
        Me.ToolRecipientContent.PerformLayout()
        Me.LabelDelivry.ResumeLayout(False)
        Me.PanelDelivry.ResumeLayout(False)
        Me.PanelDelivry.PerformLayout()
        Me.ToolDelivry.ResumeLayout(False)
        Me.ToolDelivry.PerformLayout()
        Me.ToolDelivryContent.ResumeLayout(False)
        Me.ToolDelivryContent.PerformLayout()
        Me.PanelShipper.ResumeLayout(False)
        Me.PanelShipper.PerformLayout()
        Me.ToolShipper.ResumeLayout(False)
        Me.ToolShipper.PerformLayout()
        Me.ToolShipperContent.ResumeLayout(False)
        Me.ToolShipperContent.PerformLayout()
        Me.TabPageType.ResumeLayout(False)
        Me.TabPageType.PerformLayout()
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBarNotes.ResumeLayout(False)
        Me.ToolBarNotes.PerformLayout()
        Me.ToolBarCustom.ResumeLayout(False)
        Me.ToolBarCustom.PerformLayout()
        Me.TabPageProduct.ResumeLayout(False)
        Me.TabPageProduct.PerformLayout()
        CType(Me.DataGridProductService, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolProductService.ResumeLayout(False)
        Me.ToolProductService.PerformLayout()
        Me.TabPageTax.ResumeLayout(False)
        Me.GroupOtherCost.ResumeLayout(False)
        Me.GroupOtherCost.PerformLayout()
        CType(Me.PictureBoxDeposit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxOtherCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxInsurance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxDelivry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupSpecialTax.ResumeLayout(False)
        Me.GroupSpecialTax.PerformLayout()
        CType(Me.PictureBoxSpecialTax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageNote.ResumeLayout(False)
        Me.TabPageNote.PerformLayout()
        Me.ToolBarPrivate.ResumeLayout(False)
        Me.ToolBarPrivate.PerformLayout()
        Me.StatusInfobar.ResumeLayout(False)
        Me.StatusInfobar.PerformLayout()
        Me.ToolBarCommand.ResumeLayout(False)
        Me.ToolBarCommand.PerformLayout()
        Me.ToolBarInvoice.ResumeLayout(False)
        Me.ToolBarInvoice.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
