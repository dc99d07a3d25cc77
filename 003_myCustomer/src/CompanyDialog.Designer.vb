Partial Class CompanyDialog
    Inherits System.Windows.Forms.Form

    'Form overrides Dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageListStar = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuLogo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuLogoLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLogoClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarCommand = New System.Windows.Forms.ToolStrip()
        Me.ButtonIdentity = New System.Windows.Forms.ToolStripButton()
        Me.ButtonDetails = New System.Windows.Forms.ToolStripButton()
        Me.ButtonHistory = New System.Windows.Forms.ToolStripButton()
        Me.ButtonInvoice = New System.Windows.Forms.ToolStripButton()
        Me.ButtonImport = New System.Windows.Forms.ToolStripSplitButton()
        Me.ButtonImportVCard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonImportXmlV3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonImportSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonImportContact = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonExport = New System.Windows.Forms.ToolStripSplitButton()
        Me.ButtonExportVCard = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutlookLinked = New System.Windows.Forms.ToolStripSplitButton()
        Me.OutlookLinkedDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutlookLinkedSynchronize = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutlookLinkedSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OutlookLinkedImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutlookLinkedExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarCommandSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.OK_Button = New System.Windows.Forms.ToolStripButton()
        Me.Cancel_Button = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarName = New System.Windows.Forms.ToolStrip()
        Me.LabelGroup = New System.Windows.Forms.ToolStripLabel()
        Me.TextGroup = New System.Windows.Forms.ToolStripTextBox()
        Me.ButtonListCompany = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarNameSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LabelCompany = New System.Windows.Forms.ToolStripLabel()
        Me.TextCompany = New System.Windows.Forms.ToolStripTextBox()
        Me.LabelDateChange = New System.Windows.Forms.ToolStripLabel()
        Me.LabelDateCreate = New System.Windows.Forms.ToolStripLabel()
        Me.TabCompany = New ControlTabLess.TabLessControl()
        Me.TabIdentity = New System.Windows.Forms.TabPage()
        Me.AddressContainer = New System.Windows.Forms.SplitContainer()
        Me.ToolBarAddress = New System.Windows.Forms.ToolStrip()
        Me.LabelAddress = New System.Windows.Forms.ToolStripLabel()
        Me.ComboAddressType = New System.Windows.Forms.ToolStripComboBox()
        Me.ButtonAddressAdd = New System.Windows.Forms.ToolStripButton()
        Me.ButtonAddressEdit = New System.Windows.Forms.ToolStripButton()
        Me.ButtonAddressDelete = New System.Windows.Forms.ToolStripButton()
        Me.ButtonBarAddressSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonAddressMap = New System.Windows.Forms.ToolStripSplitButton()
        Me.ButtonAddressMapGoogle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonAddressMapRequest = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonBarAddressSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonAddressClear = New System.Windows.Forms.ToolStripButton()
        Me.LabelStreetPro = New System.Windows.Forms.Label()
        Me.TextStreet = New System.Windows.Forms.TextBox()
        Me.LabelZipCodePro = New System.Windows.Forms.Label()
        Me.TextZipCode = New System.Windows.Forms.TextBox()
        Me.ButtonDisplayZipcod = New System.Windows.Forms.Button()
        Me.LabelCityPro = New System.Windows.Forms.Label()
        Me.TextCity = New System.Windows.Forms.TextBox()
        Me.LabelStatePro = New System.Windows.Forms.Label()
        Me.ComboState = New System.Windows.Forms.ComboBox()
        Me.LabeCountryPro = New System.Windows.Forms.Label()
        Me.ComboCountry = New System.Windows.Forms.ComboBox()
        Me.LabelCategory = New System.Windows.Forms.Label()
        Me.ComboCategory = New System.Windows.Forms.ComboBox()
        Me.ButtonCategorySelect = New System.Windows.Forms.Button()
        Me.LabelTags = New System.Windows.Forms.Label()
        Me.TextTags = New System.Windows.Forms.TextBox()
        Me.CheckPersonal = New System.Windows.Forms.CheckBox()
        Me.CheckReminder = New System.Windows.Forms.CheckBox()
        Me.CheckEmail = New System.Windows.Forms.CheckBox()
        Me.LabelWebSite = New System.Windows.Forms.Label()
        Me.TextWebSite = New System.Windows.Forms.LinkLabel()
        Me.ButtonWebEditLink = New System.Windows.Forms.Button()
        Me.ButtonWebClearLink = New System.Windows.Forms.Button()
        Me.LabelEmail = New System.Windows.Forms.Label()
        Me.TextEmail = New System.Windows.Forms.LinkLabel()
        Me.ButtonEmailEditLink = New System.Windows.Forms.Button()
        Me.ButtonEmailClearLink = New System.Windows.Forms.Button()
        Me.ButtonStar4 = New System.Windows.Forms.Button()
        Me.ButtonStar3 = New System.Windows.Forms.Button()
        Me.ButtonStar2 = New System.Windows.Forms.Button()
        Me.ButtonStar1 = New System.Windows.Forms.Button()
        Me.PictureLogo = New System.Windows.Forms.PictureBox()
        Me.DataGridPhone = New System.Windows.Forms.DataGridView()
        Me.ColPhoneNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPhoneType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ToolBarPhone = New System.Windows.Forms.ToolStrip()
        Me.LabelPhone = New System.Windows.Forms.ToolStripLabel()
        Me.ButtonPhoneCall = New System.Windows.Forms.ToolStripButton()
        Me.ToolPhoneSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonPhoneExport = New System.Windows.Forms.ToolStripButton()
        Me.ButtonPhoneImport = New System.Windows.Forms.ToolStripButton()
        Me.ButtonPhoneClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolPhoneCount = New System.Windows.Forms.ToolStripLabel()
        Me.PanelNotes = New System.Windows.Forms.Panel()
        Me.TextNotes = New System.Windows.Forms.TextBox()
        Me.ToolBarNotes = New System.Windows.Forms.ToolStrip()
        Me.LabelNotes = New System.Windows.Forms.ToolStripLabel()
        Me.ButtonNotesDate = New System.Windows.Forms.ToolStripButton()
        Me.ButtonNotesFile = New System.Windows.Forms.ToolStripButton()
        Me.TabDetail = New System.Windows.Forms.TabPage()
        Me.PanelDetail = New System.Windows.Forms.Panel()
        Me.LabelLink = New System.Windows.Forms.Label()
        Me.ComboLink = New System.Windows.Forms.ComboBox()
        Me.ButtonLinkNew = New System.Windows.Forms.Button()
        Me.ButtonLinkEdit = New System.Windows.Forms.Button()
        Me.ButtonLinkOpen = New System.Windows.Forms.Button()
        Me.ButtonLinkDelete = New System.Windows.Forms.Button()
        Me.DataGridColleague = New System.Windows.Forms.DataGridView()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lastname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Phone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Email = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Changed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolBarColleague = New System.Windows.Forms.ToolStrip()
        Me.ToolColleagueLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolColleagueAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolColleagueRemove = New System.Windows.Forms.ToolStripButton()
        Me.ToolColleagueDisplay = New System.Windows.Forms.ToolStripButton()
        Me.ToolColleaguePhone = New System.Windows.Forms.ToolStripButton()
        Me.ToolColleagueSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolColleagueExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolColleagueImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolColleagueSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolColleagueClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolColleagueCount = New System.Windows.Forms.ToolStripLabel()
        Me.DataGridCustom = New System.Windows.Forms.DataGridView()
        Me.ColCustomLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCustomInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolBarCustom = New System.Windows.Forms.ToolStrip()
        Me.LabelCustom = New System.Windows.Forms.ToolStripLabel()
        Me.ButtonCustomClear = New System.Windows.Forms.ToolStripButton()
        Me.ButtonCustomExport = New System.Windows.Forms.ToolStripButton()
        Me.ButtonCustomImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarCustomSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonCustomDefaultValue = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomDefaultLabel = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomCount = New System.Windows.Forms.ToolStripLabel()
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
        Me.ToolHistoryCount = New System.Windows.Forms.ToolStripLabel()
        Me.TabInvoice = New System.Windows.Forms.TabPage()
        Me.DataGridInvoice = New System.Windows.Forms.DataGridView()
        Me.ToolBarInvoice = New System.Windows.Forms.ToolStrip()
        Me.ToolInvoiceLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolInvoiceTypeList = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolInvoiceAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceCount = New System.Windows.Forms.ToolStripLabel()
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        CType(Me.AddressContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridColleague, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCompany.SuspendLayout()
        Me.TabIdentity.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListStar
        '
        Me.ImageListStar.Images.Add("starNo", New System.Drawing.Bitmap(16, 16))
        Me.ImageListStar.Images.Add("starYes", New System.Drawing.Bitmap(16, 16))
        '
        'ContextMenuLogo
        '
        Me.ContextMenuLogo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuLogoLoad, Me.MenuLogoClear})
        Me.ContextMenuLogo.Name = "ContextMenuLogo"
        '
        'MenuLogoLoad
        '
        Me.MenuLogoLoad.Image = Global.myCustomer.My.Resources.Resources.Image
        Me.MenuLogoLoad.Name = "MenuLogoLoad"
        Me.MenuLogoLoad.Text = "&Load logo from file..."
        '
        'MenuLogoClear
        '
        Me.MenuLogoClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.MenuLogoClear.Name = "MenuLogoClear"
        Me.MenuLogoClear.Text = "&Clear logo..."
        '
        'ToolBarCommand
        '
        Me.ToolBarCommand.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolBarCommand.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarCommand.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonIdentity, Me.ButtonDetails, Me.ButtonHistory, Me.ButtonInvoice, Me.ButtonImport, Me.ButtonExport, Me.OutlookLinked, Me.ToolBarCommandSeparator, Me.OK_Button, Me.Cancel_Button})
        Me.ToolBarCommand.Name = "ToolBarCommand"
        Me.ToolBarCommand.Size = New System.Drawing.Size(76, 538)
        '
        'ButtonIdentity
        '
        Me.ButtonIdentity.Enabled = False
        Me.ButtonIdentity.Image = Global.myCustomer.My.Resources.Resources.Company
        Me.ButtonIdentity.Name = "ButtonIdentity"
        Me.ButtonIdentity.Text = "Identity"
        Me.ButtonIdentity.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonDetails
        '
        Me.ButtonDetails.Image = Global.myCustomer.My.Resources.Resources.detailsx48
        Me.ButtonDetails.Name = "ButtonDetails"
        Me.ButtonDetails.Text = "Details"
        Me.ButtonDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonHistory
        '
        Me.ButtonHistory.Image = Global.myCustomer.My.Resources.Resources.Instantx48
        Me.ButtonHistory.Name = "ButtonHistory"
        Me.ButtonHistory.Text = "History"
        Me.ButtonHistory.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonInvoice
        '
        Me.ButtonInvoice.Image = Global.myCustomer.My.Resources.Resources.Shopping
        Me.ButtonInvoice.Name = "ButtonInvoice"
        Me.ButtonInvoice.Text = "Invoices"
        Me.ButtonInvoice.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonImport
        '
        Me.ButtonImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonImportVCard, Me.ButtonImportXmlV3, Me.ButtonImportSeparator1, Me.ButtonImportContact})
        Me.ButtonImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.ButtonImport.Name = "ButtonImport"
        Me.ButtonImport.Text = "Import"
        Me.ButtonImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonImportVCard
        '
        Me.ButtonImportVCard.Image = Global.myCustomer.My.Resources.Resources.vCardImport
        Me.ButtonImportVCard.Name = "ButtonImportVCard"
        Me.ButtonImportVCard.Text = "Import vCard file..."
        '
        'ButtonImportXmlV3
        '
        Me.ButtonImportXmlV3.Name = "ButtonImportXmlV3"
        Me.ButtonImportXmlV3.Text = "Import XML V3 file..."
        '
        'ButtonImportSeparator1
        '
        Me.ButtonImportSeparator1.Name = "ButtonImportSeparator1"
        '
        'ButtonImportContact
        '
        Me.ButtonImportContact.Image = Global.myCustomer.My.Resources.Resources.Boss
        Me.ButtonImportContact.Name = "ButtonImportContact"
        Me.ButtonImportContact.Text = "Import from Contact..."
        '
        'ButtonExport
        '
        Me.ButtonExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonExportVCard})
        Me.ButtonExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Text = "Export"
        Me.ButtonExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonExportVCard
        '
        Me.ButtonExportVCard.Image = Global.myCustomer.My.Resources.Resources.vCardExport
        Me.ButtonExportVCard.Name = "ButtonExportVCard"
        Me.ButtonExportVCard.Text = "Export vCard file..."
        '
        'OutlookLinked
        '
        Me.OutlookLinked.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OutlookLinkedDisplay, Me.OutlookLinkedSynchronize, Me.OutlookLinkedSeparator1, Me.OutlookLinkedImport, Me.OutlookLinkedExport})
        Me.OutlookLinked.Image = Global.myCustomer.My.Resources.Resources.Sync
        Me.OutlookLinked.Name = "OutlookLinked"
        Me.OutlookLinked.Text = "Outlook"
        Me.OutlookLinked.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'OutlookLinkedDisplay
        '
        Me.OutlookLinkedDisplay.Name = "OutlookLinkedDisplay"
        Me.OutlookLinkedDisplay.Text = "Display linked Outlook contact"
        '
        'OutlookLinkedSynchronize
        '
        Me.OutlookLinkedSynchronize.Image = Global.myCustomer.My.Resources.Resources.Synchro
        Me.OutlookLinkedSynchronize.Name = "OutlookLinkedSynchronize"
        Me.OutlookLinkedSynchronize.Text = "Synchronize with Outlook"
        '
        'OutlookLinkedSeparator1
        '
        Me.OutlookLinkedSeparator1.Name = "OutlookLinkedSeparator1"
        '
        'OutlookLinkedImport
        '
        Me.OutlookLinkedImport.Image = Global.myCustomer.My.Resources.Resources.SyncImport
        Me.OutlookLinkedImport.Name = "OutlookLinkedImport"
        Me.OutlookLinkedImport.Text = "Import from Outlook"
        '
        'OutlookLinkedExport
        '
        Me.OutlookLinkedExport.Image = Global.myCustomer.My.Resources.Resources.SyncExport
        Me.OutlookLinkedExport.Name = "OutlookLinkedExport"
        Me.OutlookLinkedExport.Text = "Export to Outlook"
        '
        'ToolBarCommandSeparator
        '
        Me.ToolBarCommandSeparator.Name = "ToolBarCommandSeparator"
        '
        'OK_Button
        '
        Me.OK_Button.Enabled = False
        Me.OK_Button.Image = Global.myCustomer.My.Resources.Resources.Yesx32
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Text = "OK"
        Me.OK_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Image = Global.myCustomer.My.Resources.Resources.Cancelx32
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolBarName
        '
        Me.ToolBarName.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarName.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelGroup, Me.TextGroup, Me.ButtonListCompany, Me.ToolBarNameSeparator1, Me.LabelCompany, Me.TextCompany, Me.LabelDateChange, Me.LabelDateCreate})
        Me.ToolBarName.Name = "ToolBarName"
        Me.ToolBarName.Size = New System.Drawing.Size(798, 25)
        '
        'LabelGroup
        '
        Me.LabelGroup.Name = "LabelGroup"
        Me.LabelGroup.Text = "Group"
        '
        'TextGroup
        '
        Me.TextGroup.Name = "TextGroup"
        Me.TextGroup.Size = New System.Drawing.Size(150, 25)
        ' Mono sizes a tool strip text box from its text alone: the minimum width keeps an empty box visible.
        Me.TextGroup.TextBox.MinimumSize = New System.Drawing.Size(150, 0)
        '
        'ButtonListCompany
        '
        Me.ButtonListCompany.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonListCompany.Image = Global.myCustomer.My.Resources.Resources.List
        Me.ButtonListCompany.Name = "ButtonListCompany"
        Me.ButtonListCompany.Text = "Select group from companies..."
        '
        'ToolBarNameSeparator1
        '
        Me.ToolBarNameSeparator1.Name = "ToolBarNameSeparator1"
        '
        'LabelCompany
        '
        Me.LabelCompany.Name = "LabelCompany"
        Me.LabelCompany.Text = "Company"
        '
        'TextCompany
        '
        Me.TextCompany.Name = "TextCompany"
        Me.TextCompany.Size = New System.Drawing.Size(150, 25)
        Me.TextCompany.TextBox.MinimumSize = New System.Drawing.Size(150, 0)
        Me.TextCompany.ToolTipText = "Required"
        '
        'LabelDateChange
        '
        Me.LabelDateChange.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LabelDateChange.Name = "LabelDateChange"
        Me.LabelDateChange.Text = "Date changed"
        '
        'LabelDateCreate
        '
        Me.LabelDateCreate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LabelDateCreate.Name = "LabelDateCreate"
        Me.LabelDateCreate.Text = "Date created"
        '
        'TabCompany
        '
        Me.TabCompany.Controls.Add(Me.TabIdentity)
        Me.TabCompany.Controls.Add(Me.TabDetail)
        Me.TabCompany.Controls.Add(Me.TabHistory)
        Me.TabCompany.Controls.Add(Me.TabInvoice)
        Me.TabCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCompany.Name = "TabCompany"
        '
        'TabIdentity
        '
        Me.TabIdentity.Controls.Add(Me.AddressContainer)
        Me.TabIdentity.Name = "TabIdentity"
        Me.TabIdentity.Text = "Identity"
        '
        'AddressContainer
        '
        Me.AddressContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.AddressContainer.Name = "AddressContainer"
        Me.AddressContainer.Size = New System.Drawing.Size(800, 500)
        Me.AddressContainer.SplitterDistance = 400
        '
        'AddressContainer.Panel1
        '
        Me.AddressContainer.Panel1.Controls.Add(Me.ToolBarAddress)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelStreetPro)
        Me.AddressContainer.Panel1.Controls.Add(Me.TextStreet)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelZipCodePro)
        Me.AddressContainer.Panel1.Controls.Add(Me.TextZipCode)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonDisplayZipcod)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelCityPro)
        Me.AddressContainer.Panel1.Controls.Add(Me.TextCity)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelStatePro)
        Me.AddressContainer.Panel1.Controls.Add(Me.ComboState)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabeCountryPro)
        Me.AddressContainer.Panel1.Controls.Add(Me.ComboCountry)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelCategory)
        Me.AddressContainer.Panel1.Controls.Add(Me.ComboCategory)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonCategorySelect)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelTags)
        Me.AddressContainer.Panel1.Controls.Add(Me.TextTags)
        Me.AddressContainer.Panel1.Controls.Add(Me.CheckPersonal)
        Me.AddressContainer.Panel1.Controls.Add(Me.CheckReminder)
        Me.AddressContainer.Panel1.Controls.Add(Me.CheckEmail)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelWebSite)
        Me.AddressContainer.Panel1.Controls.Add(Me.TextWebSite)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonWebEditLink)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonWebClearLink)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelEmail)
        Me.AddressContainer.Panel1.Controls.Add(Me.TextEmail)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonEmailEditLink)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonEmailClearLink)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonStar4)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonStar3)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonStar2)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonStar1)
        Me.AddressContainer.Panel1.Controls.Add(Me.PictureLogo)
        '
        'AddressContainer.Panel2
        '
        Me.AddressContainer.Panel2.Controls.Add(Me.DataGridPhone)
        Me.AddressContainer.Panel2.Controls.Add(Me.ToolBarPhone)
        Me.AddressContainer.Panel2.Controls.Add(Me.PanelNotes)
        '
        'ToolBarAddress
        '
        Me.ToolBarAddress.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelAddress, Me.ComboAddressType, Me.ButtonAddressAdd, Me.ButtonAddressEdit, Me.ButtonAddressDelete, Me.ButtonBarAddressSeparator1, Me.ButtonAddressMap, Me.ButtonBarAddressSeparator2, Me.ButtonAddressClear})
        Me.ToolBarAddress.Name = "ToolBarAddress"
        Me.ToolBarAddress.Size = New System.Drawing.Size(400, 25)
        '
        'LabelAddress
        '
        Me.LabelAddress.Name = "LabelAddress"
        Me.LabelAddress.Text = "Address"
        '
        'ComboAddressType
        '
        Me.ComboAddressType.Name = "ComboAddressType"
        Me.ComboAddressType.ToolTipText = "Address type"
        '
        'ButtonAddressAdd
        '
        Me.ButtonAddressAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonAddressAdd.Image = Global.myCustomer.My.Resources.Resources.Add
        Me.ButtonAddressAdd.Name = "ButtonAddressAdd"
        Me.ButtonAddressAdd.Text = "Add address type..."
        '
        'ButtonAddressEdit
        '
        Me.ButtonAddressEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonAddressEdit.Image = Global.myCustomer.My.Resources.Resources.Modify
        Me.ButtonAddressEdit.Name = "ButtonAddressEdit"
        Me.ButtonAddressEdit.Text = "Rename address type..."
        '
        'ButtonAddressDelete
        '
        Me.ButtonAddressDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonAddressDelete.Image = Global.myCustomer.My.Resources.Resources.Delete
        Me.ButtonAddressDelete.Name = "ButtonAddressDelete"
        Me.ButtonAddressDelete.Text = "Delete address..."
        '
        'ButtonBarAddressSeparator1
        '
        Me.ButtonBarAddressSeparator1.Name = "ButtonBarAddressSeparator1"
        '
        'ButtonAddressMap
        '
        Me.ButtonAddressMap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonAddressMap.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonAddressMapGoogle, Me.ButtonAddressMapRequest})
        Me.ButtonAddressMap.Image = Global.myCustomer.My.Resources.Resources.markerRed
        Me.ButtonAddressMap.Name = "ButtonAddressMap"
        Me.ButtonAddressMap.Text = "Map"
        '
        'ButtonAddressMapGoogle
        '
        Me.ButtonAddressMapGoogle.Name = "ButtonAddressMapGoogle"
        Me.ButtonAddressMapGoogle.Text = "Google Maps"
        '
        'ButtonAddressMapRequest
        '
        Me.ButtonAddressMapRequest.Name = "ButtonAddressMapRequest"
        Me.ButtonAddressMapRequest.Text = "MapRequest"
        '
        'ButtonBarAddressSeparator2
        '
        Me.ButtonBarAddressSeparator2.Name = "ButtonBarAddressSeparator2"
        '
        'ButtonAddressClear
        '
        Me.ButtonAddressClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonAddressClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ButtonAddressClear.Name = "ButtonAddressClear"
        Me.ButtonAddressClear.Text = "Clear address fields..."
        '
        'LabelStreetPro
        '
        Me.LabelStreetPro.Location = New System.Drawing.Point(8, 35)
        Me.LabelStreetPro.Name = "LabelStreetPro"
        Me.LabelStreetPro.Size = New System.Drawing.Size(100, 20)
        Me.LabelStreetPro.Text = "Street"
        '
        'TextStreet
        '
        Me.TextStreet.Location = New System.Drawing.Point(110, 32)
        Me.TextStreet.Name = "TextStreet"
        Me.TextStreet.Size = New System.Drawing.Size(270, 20)
        '
        'LabelZipCodePro
        '
        Me.LabelZipCodePro.Location = New System.Drawing.Point(8, 61)
        Me.LabelZipCodePro.Name = "LabelZipCodePro"
        Me.LabelZipCodePro.Size = New System.Drawing.Size(100, 20)
        Me.LabelZipCodePro.Text = "Zip code"
        '
        'TextZipCode
        '
        Me.TextZipCode.Location = New System.Drawing.Point(110, 58)
        Me.TextZipCode.Name = "TextZipCode"
        Me.TextZipCode.Size = New System.Drawing.Size(90, 20)
        '
        'ButtonDisplayZipcod
        '
        Me.ButtonDisplayZipcod.Image = Global.myCustomer.My.Resources.Resources.Search
        Me.ButtonDisplayZipcod.Location = New System.Drawing.Point(204, 56)
        Me.ButtonDisplayZipcod.Name = "ButtonDisplayZipcod"
        Me.ButtonDisplayZipcod.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonDisplayZipcod, "Display zip codes...")
        '
        'LabelCityPro
        '
        Me.LabelCityPro.Location = New System.Drawing.Point(8, 87)
        Me.LabelCityPro.Name = "LabelCityPro"
        Me.LabelCityPro.Size = New System.Drawing.Size(100, 20)
        Me.LabelCityPro.Text = "City"
        '
        'TextCity
        '
        Me.TextCity.Location = New System.Drawing.Point(110, 84)
        Me.TextCity.Name = "TextCity"
        Me.TextCity.Size = New System.Drawing.Size(270, 20)
        '
        'LabelStatePro
        '
        Me.LabelStatePro.Location = New System.Drawing.Point(8, 113)
        Me.LabelStatePro.Name = "LabelStatePro"
        Me.LabelStatePro.Size = New System.Drawing.Size(100, 20)
        Me.LabelStatePro.Text = "State"
        '
        'ComboState
        '
        Me.ComboState.Location = New System.Drawing.Point(110, 110)
        Me.ComboState.Name = "ComboState"
        Me.ComboState.Size = New System.Drawing.Size(270, 21)
        '
        'LabeCountryPro
        '
        Me.LabeCountryPro.Location = New System.Drawing.Point(8, 139)
        Me.LabeCountryPro.Name = "LabeCountryPro"
        Me.LabeCountryPro.Size = New System.Drawing.Size(100, 20)
        Me.LabeCountryPro.Text = "Country"
        '
        'ComboCountry
        '
        Me.ComboCountry.Location = New System.Drawing.Point(110, 136)
        Me.ComboCountry.Name = "ComboCountry"
        Me.ComboCountry.Size = New System.Drawing.Size(270, 21)
        '
        'LabelCategory
        '
        Me.LabelCategory.Location = New System.Drawing.Point(8, 173)
        Me.LabelCategory.Name = "LabelCategory"
        Me.LabelCategory.Size = New System.Drawing.Size(100, 20)
        Me.LabelCategory.Text = "Category"
        '
        'ComboCategory
        '
        Me.ComboCategory.Location = New System.Drawing.Point(110, 170)
        Me.ComboCategory.Name = "ComboCategory"
        Me.ComboCategory.Size = New System.Drawing.Size(242, 21)
        '
        'ButtonCategorySelect
        '
        Me.ButtonCategorySelect.Image = Global.myCustomer.My.Resources.Resources.Category
        Me.ButtonCategorySelect.Location = New System.Drawing.Point(356, 168)
        Me.ButtonCategorySelect.Name = "ButtonCategorySelect"
        Me.ButtonCategorySelect.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonCategorySelect, "Select categories...")
        '
        'LabelTags
        '
        Me.LabelTags.Location = New System.Drawing.Point(8, 199)
        Me.LabelTags.Name = "LabelTags"
        Me.LabelTags.Size = New System.Drawing.Size(100, 20)
        Me.LabelTags.Text = "Tags"
        '
        'TextTags
        '
        Me.TextTags.Location = New System.Drawing.Point(110, 196)
        Me.TextTags.Name = "TextTags"
        Me.TextTags.Size = New System.Drawing.Size(270, 20)
        Me.ToolTipLanguage.SetToolTip(Me.TextTags, "Terms separated by ;")
        '
        'CheckPersonal
        '
        Me.CheckPersonal.AutoSize = True
        Me.CheckPersonal.Location = New System.Drawing.Point(110, 222)
        Me.CheckPersonal.Name = "CheckPersonal"
        Me.CheckPersonal.Text = "Personal"
        '
        'CheckReminder
        '
        Me.CheckReminder.AutoSize = True
        Me.CheckReminder.Location = New System.Drawing.Point(190, 222)
        Me.CheckReminder.Name = "CheckReminder"
        Me.CheckReminder.Text = "Reminder"
        '
        'CheckEmail
        '
        Me.CheckEmail.AutoSize = True
        Me.CheckEmail.Location = New System.Drawing.Point(275, 222)
        Me.CheckEmail.Name = "CheckEmail"
        Me.CheckEmail.Text = "Emailing"
        '
        'LabelWebSite
        '
        Me.LabelWebSite.Location = New System.Drawing.Point(8, 251)
        Me.LabelWebSite.Name = "LabelWebSite"
        Me.LabelWebSite.Size = New System.Drawing.Size(100, 20)
        Me.LabelWebSite.Text = "Web site"
        '
        'TextWebSite
        '
        Me.TextWebSite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextWebSite.Location = New System.Drawing.Point(110, 248)
        Me.TextWebSite.Name = "TextWebSite"
        Me.TextWebSite.Size = New System.Drawing.Size(214, 20)
        '
        'ButtonWebEditLink
        '
        Me.ButtonWebEditLink.Image = Global.myCustomer.My.Resources.Resources.Modify
        Me.ButtonWebEditLink.Location = New System.Drawing.Point(328, 246)
        Me.ButtonWebEditLink.Name = "ButtonWebEditLink"
        Me.ButtonWebEditLink.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonWebEditLink, "Edit web site link...")
        '
        'ButtonWebClearLink
        '
        Me.ButtonWebClearLink.Image = Global.myCustomer.My.Resources.Resources.Delete
        Me.ButtonWebClearLink.Location = New System.Drawing.Point(356, 246)
        Me.ButtonWebClearLink.Name = "ButtonWebClearLink"
        Me.ButtonWebClearLink.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonWebClearLink, "Clear web site link...")
        '
        'LabelEmail
        '
        Me.LabelEmail.Location = New System.Drawing.Point(8, 277)
        Me.LabelEmail.Name = "LabelEmail"
        Me.LabelEmail.Size = New System.Drawing.Size(100, 20)
        Me.LabelEmail.Text = "Email"
        '
        'TextEmail
        '
        Me.TextEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextEmail.Location = New System.Drawing.Point(110, 274)
        Me.TextEmail.Name = "TextEmail"
        Me.TextEmail.Size = New System.Drawing.Size(214, 20)
        '
        'ButtonEmailEditLink
        '
        Me.ButtonEmailEditLink.Image = Global.myCustomer.My.Resources.Resources.Modify
        Me.ButtonEmailEditLink.Location = New System.Drawing.Point(328, 272)
        Me.ButtonEmailEditLink.Name = "ButtonEmailEditLink"
        Me.ButtonEmailEditLink.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonEmailEditLink, "Edit email...")
        '
        'ButtonEmailClearLink
        '
        Me.ButtonEmailClearLink.Image = Global.myCustomer.My.Resources.Resources.Delete
        Me.ButtonEmailClearLink.Location = New System.Drawing.Point(356, 272)
        Me.ButtonEmailClearLink.Name = "ButtonEmailClearLink"
        Me.ButtonEmailClearLink.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonEmailClearLink, "Clear email...")
        '
        'ButtonStar4
        '
        Me.ButtonStar4.ImageIndex = 0
        Me.ButtonStar4.ImageList = Me.ImageListStar
        Me.ButtonStar4.Location = New System.Drawing.Point(80, 304)
        Me.ButtonStar4.Name = "ButtonStar4"
        Me.ButtonStar4.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar4, "Rank 4/4")
        '
        'ButtonStar3
        '
        Me.ButtonStar3.ImageIndex = 0
        Me.ButtonStar3.ImageList = Me.ImageListStar
        Me.ButtonStar3.Location = New System.Drawing.Point(80, 330)
        Me.ButtonStar3.Name = "ButtonStar3"
        Me.ButtonStar3.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar3, "Rank 3/4")
        '
        'ButtonStar2
        '
        Me.ButtonStar2.ImageIndex = 0
        Me.ButtonStar2.ImageList = Me.ImageListStar
        Me.ButtonStar2.Location = New System.Drawing.Point(80, 356)
        Me.ButtonStar2.Name = "ButtonStar2"
        Me.ButtonStar2.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar2, "Rank 2/4")
        '
        'ButtonStar1
        '
        Me.ButtonStar1.ImageIndex = 0
        Me.ButtonStar1.ImageList = Me.ImageListStar
        Me.ButtonStar1.Location = New System.Drawing.Point(80, 382)
        Me.ButtonStar1.Name = "ButtonStar1"
        Me.ButtonStar1.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar1, "Rank 1/4")
        '
        'PictureLogo
        '
        Me.PictureLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureLogo.ContextMenuStrip = Me.ContextMenuLogo
        Me.PictureLogo.Location = New System.Drawing.Point(110, 304)
        Me.PictureLogo.Name = "PictureLogo"
        Me.PictureLogo.Size = New System.Drawing.Size(270, 176)
        Me.PictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ToolTipLanguage.SetToolTip(Me.PictureLogo, "Logo: double-click or right-click to change it")
        '
        'DataGridPhone
        '
        Me.DataGridPhone.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColPhoneNumber, Me.ColPhoneType})
        Me.DataGridPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridPhone.Name = "DataGridPhone"
        '
        'ColPhoneNumber
        '
        Me.ColPhoneNumber.HeaderText = "Phone"
        Me.ColPhoneNumber.Name = "ColPhoneNumber"
        Me.ColPhoneNumber.Width = 180
        '
        'ColPhoneType
        '
        Me.ColPhoneType.HeaderText = "Type"
        Me.ColPhoneType.Name = "ColPhoneType"
        '
        'ToolBarPhone
        '
        Me.ToolBarPhone.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelPhone, Me.ButtonPhoneCall, Me.ToolPhoneSeparator1, Me.ButtonPhoneExport, Me.ButtonPhoneImport, Me.ButtonPhoneClear, Me.ToolPhoneCount})
        Me.ToolBarPhone.Name = "ToolBarPhone"
        Me.ToolBarPhone.Size = New System.Drawing.Size(396, 25)
        '
        'LabelPhone
        '
        Me.LabelPhone.Name = "LabelPhone"
        Me.LabelPhone.Text = "Phones"
        '
        'ButtonPhoneCall
        '
        Me.ButtonPhoneCall.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonPhoneCall.Image = Global.myCustomer.My.Resources.Resources.telephone
        Me.ButtonPhoneCall.Name = "ButtonPhoneCall"
        Me.ButtonPhoneCall.Text = "Call the selected number..."
        '
        'ToolPhoneSeparator1
        '
        Me.ToolPhoneSeparator1.Name = "ToolPhoneSeparator1"
        '
        'ButtonPhoneExport
        '
        Me.ButtonPhoneExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonPhoneExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ButtonPhoneExport.Name = "ButtonPhoneExport"
        Me.ButtonPhoneExport.Text = "Export to CSV file..."
        '
        'ButtonPhoneImport
        '
        Me.ButtonPhoneImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonPhoneImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.ButtonPhoneImport.Name = "ButtonPhoneImport"
        Me.ButtonPhoneImport.Text = "Import from CSV file..."
        '
        'ButtonPhoneClear
        '
        Me.ButtonPhoneClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonPhoneClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ButtonPhoneClear.Name = "ButtonPhoneClear"
        Me.ButtonPhoneClear.Text = "Clear all phones..."
        '
        'ToolPhoneCount
        '
        Me.ToolPhoneCount.Name = "ToolPhoneCount"
        Me.ToolPhoneCount.Text = "0"
        '
        'PanelNotes
        '
        Me.PanelNotes.Controls.Add(Me.TextNotes)
        Me.PanelNotes.Controls.Add(Me.ToolBarNotes)
        Me.PanelNotes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNotes.Name = "PanelNotes"
        Me.PanelNotes.Size = New System.Drawing.Size(396, 240)
        '
        'TextNotes
        '
        Me.TextNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextNotes.Multiline = True
        Me.TextNotes.Name = "TextNotes"
        Me.TextNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'ToolBarNotes
        '
        Me.ToolBarNotes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelNotes, Me.ButtonNotesDate, Me.ButtonNotesFile})
        Me.ToolBarNotes.Name = "ToolBarNotes"
        Me.ToolBarNotes.Size = New System.Drawing.Size(396, 25)
        '
        'LabelNotes
        '
        Me.LabelNotes.Name = "LabelNotes"
        Me.LabelNotes.Text = "Notes"
        '
        'ButtonNotesDate
        '
        Me.ButtonNotesDate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonNotesDate.Image = Global.myCustomer.My.Resources.Resources.dateInsert
        Me.ButtonNotesDate.Name = "ButtonNotesDate"
        Me.ButtonNotesDate.Text = "Insert date and time"
        '
        'ButtonNotesFile
        '
        Me.ButtonNotesFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonNotesFile.Image = Global.myCustomer.My.Resources.Resources.DataNew
        Me.ButtonNotesFile.Name = "ButtonNotesFile"
        Me.ButtonNotesFile.Text = "Insert text file content..."
        '
        'TabDetail
        '
        Me.TabDetail.Controls.Add(Me.DataGridColleague)
        Me.TabDetail.Controls.Add(Me.ToolBarCustom)
        Me.TabDetail.Controls.Add(Me.DataGridCustom)
        Me.TabDetail.Controls.Add(Me.ToolBarColleague)
        Me.TabDetail.Controls.Add(Me.PanelDetail)
        Me.TabDetail.Name = "TabDetail"
        Me.TabDetail.Text = "Details"
        '
        'PanelDetail
        '
        Me.PanelDetail.Controls.Add(Me.LabelLink)
        Me.PanelDetail.Controls.Add(Me.ComboLink)
        Me.PanelDetail.Controls.Add(Me.ButtonLinkNew)
        Me.PanelDetail.Controls.Add(Me.ButtonLinkEdit)
        Me.PanelDetail.Controls.Add(Me.ButtonLinkOpen)
        Me.PanelDetail.Controls.Add(Me.ButtonLinkDelete)
        Me.PanelDetail.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDetail.Name = "PanelDetail"
        Me.PanelDetail.Size = New System.Drawing.Size(798, 34)
        '
        'LabelLink
        '
        Me.LabelLink.Location = New System.Drawing.Point(8, 9)
        Me.LabelLink.Name = "LabelLink"
        Me.LabelLink.Size = New System.Drawing.Size(100, 20)
        Me.LabelLink.Text = "Links"
        '
        'ComboLink
        '
        Me.ComboLink.Location = New System.Drawing.Point(110, 6)
        Me.ComboLink.Name = "ComboLink"
        Me.ComboLink.Size = New System.Drawing.Size(242, 21)
        '
        'ButtonLinkNew
        '
        Me.ButtonLinkNew.Image = Global.myCustomer.My.Resources.Resources.LinkAdd
        Me.ButtonLinkNew.Location = New System.Drawing.Point(356, 4)
        Me.ButtonLinkNew.Name = "ButtonLinkNew"
        Me.ButtonLinkNew.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLinkNew, "Add link...")
        '
        'ButtonLinkEdit
        '
        Me.ButtonLinkEdit.Image = Global.myCustomer.My.Resources.Resources.LinkEdit
        Me.ButtonLinkEdit.Location = New System.Drawing.Point(384, 4)
        Me.ButtonLinkEdit.Name = "ButtonLinkEdit"
        Me.ButtonLinkEdit.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLinkEdit, "Edit selected link...")
        '
        'ButtonLinkOpen
        '
        Me.ButtonLinkOpen.Image = Global.myCustomer.My.Resources.Resources.LinkLaunch
        Me.ButtonLinkOpen.Location = New System.Drawing.Point(412, 4)
        Me.ButtonLinkOpen.Name = "ButtonLinkOpen"
        Me.ButtonLinkOpen.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLinkOpen, "Open selected link")
        '
        'ButtonLinkDelete
        '
        Me.ButtonLinkDelete.Image = Global.myCustomer.My.Resources.Resources.LinkDelete
        Me.ButtonLinkDelete.Location = New System.Drawing.Point(440, 4)
        Me.ButtonLinkDelete.Name = "ButtonLinkDelete"
        Me.ButtonLinkDelete.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonLinkDelete, "Delete selected link...")
        '
        'DataGridColleague
        '
        Me.DataGridColleague.AllowUserToAddRows = False
        Me.DataGridColleague.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.Lastname, Me.Phone, Me.JobTitle, Me.Email, Me.Changed})
        Me.DataGridColleague.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridColleague.Name = "DataGridColleague"
        Me.DataGridColleague.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'id
        '
        Me.id.HeaderText = "Id"
        Me.id.Name = "id"
        Me.id.Visible = False
        '
        'Lastname
        '
        Me.Lastname.HeaderText = "Name"
        Me.Lastname.Name = "Lastname"
        '
        'Phone
        '
        Me.Phone.HeaderText = "Phone"
        Me.Phone.Name = "Phone"
        '
        'JobTitle
        '
        Me.JobTitle.HeaderText = "Job title"
        Me.JobTitle.Name = "JobTitle"
        '
        'Email
        '
        Me.Email.HeaderText = "Email"
        Me.Email.Name = "Email"
        '
        'Changed
        '
        Me.Changed.HeaderText = "Changed"
        Me.Changed.Name = "Changed"
        '
        'ToolBarColleague
        '
        Me.ToolBarColleague.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolColleagueLabel, Me.ToolColleagueAdd, Me.ToolColleagueRemove, Me.ToolColleagueDisplay, Me.ToolColleaguePhone, Me.ToolColleagueSeparator1, Me.ToolColleagueExport, Me.ToolColleagueImport, Me.ToolColleagueSeparator2, Me.ToolColleagueClear, Me.ToolColleagueCount})
        Me.ToolBarColleague.Name = "ToolBarColleague"
        Me.ToolBarColleague.Size = New System.Drawing.Size(798, 25)
        '
        'ToolColleagueLabel
        '
        Me.ToolColleagueLabel.Name = "ToolColleagueLabel"
        Me.ToolColleagueLabel.Text = "Colleagues"
        '
        'ToolColleagueAdd
        '
        Me.ToolColleagueAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolColleagueAdd.Image = Global.myCustomer.My.Resources.Resources.UserAdd
        Me.ToolColleagueAdd.Name = "ToolColleagueAdd"
        Me.ToolColleagueAdd.Text = "Add colleague..."
        '
        'ToolColleagueRemove
        '
        Me.ToolColleagueRemove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolColleagueRemove.Image = Global.myCustomer.My.Resources.Resources.UserDelete
        Me.ToolColleagueRemove.Name = "ToolColleagueRemove"
        Me.ToolColleagueRemove.Text = "Remove selected colleagues..."
        '
        'ToolColleagueDisplay
        '
        Me.ToolColleagueDisplay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolColleagueDisplay.Image = Global.myCustomer.My.Resources.Resources.User
        Me.ToolColleagueDisplay.Name = "ToolColleagueDisplay"
        Me.ToolColleagueDisplay.Text = "Display selected colleague..."
        '
        'ToolColleaguePhone
        '
        Me.ToolColleaguePhone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolColleaguePhone.Image = Global.myCustomer.My.Resources.Resources.telephone
        Me.ToolColleaguePhone.Name = "ToolColleaguePhone"
        Me.ToolColleaguePhone.Text = "Call selected colleague..."
        '
        'ToolColleagueSeparator1
        '
        Me.ToolColleagueSeparator1.Name = "ToolColleagueSeparator1"
        '
        'ToolColleagueExport
        '
        Me.ToolColleagueExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolColleagueExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolColleagueExport.Name = "ToolColleagueExport"
        Me.ToolColleagueExport.Text = "Export to CSV file..."
        '
        'ToolColleagueImport
        '
        Me.ToolColleagueImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolColleagueImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.ToolColleagueImport.Name = "ToolColleagueImport"
        Me.ToolColleagueImport.Text = "Import from CSV file..."
        '
        'ToolColleagueSeparator2
        '
        Me.ToolColleagueSeparator2.Name = "ToolColleagueSeparator2"
        '
        'ToolColleagueClear
        '
        Me.ToolColleagueClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolColleagueClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolColleagueClear.Name = "ToolColleagueClear"
        Me.ToolColleagueClear.Text = "Clear all colleagues..."
        '
        'ToolColleagueCount
        '
        Me.ToolColleagueCount.Name = "ToolColleagueCount"
        Me.ToolColleagueCount.Text = "0"
        '
        'DataGridCustom
        '
        Me.DataGridCustom.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColCustomLabel, Me.ColCustomInfo})
        Me.DataGridCustom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DataGridCustom.Name = "DataGridCustom"
        Me.DataGridCustom.Size = New System.Drawing.Size(798, 180)
        '
        'ColCustomLabel
        '
        Me.ColCustomLabel.HeaderText = "Label"
        Me.ColCustomLabel.Name = "ColCustomLabel"
        Me.ColCustomLabel.Width = 120
        '
        'ColCustomInfo
        '
        Me.ColCustomInfo.HeaderText = "Information"
        Me.ColCustomInfo.Name = "ColCustomInfo"
        Me.ColCustomInfo.Width = 300
        '
        'ToolBarCustom
        '
        Me.ToolBarCustom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolBarCustom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelCustom, Me.ButtonCustomClear, Me.ButtonCustomExport, Me.ButtonCustomImport, Me.ToolBarCustomSeparator1, Me.ButtonCustomDefaultValue, Me.ToolCustomDefaultLabel, Me.ToolCustomCount})
        Me.ToolBarCustom.Name = "ToolBarCustom"
        Me.ToolBarCustom.Size = New System.Drawing.Size(798, 25)
        '
        'LabelCustom
        '
        Me.LabelCustom.Name = "LabelCustom"
        Me.LabelCustom.Text = "Custom information"
        '
        'ButtonCustomClear
        '
        Me.ButtonCustomClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonCustomClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ButtonCustomClear.Name = "ButtonCustomClear"
        Me.ButtonCustomClear.Text = "Clear all custom information..."
        '
        'ButtonCustomExport
        '
        Me.ButtonCustomExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonCustomExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ButtonCustomExport.Name = "ButtonCustomExport"
        Me.ButtonCustomExport.Text = "Export to CSV file..."
        '
        'ButtonCustomImport
        '
        Me.ButtonCustomImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonCustomImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.ButtonCustomImport.Name = "ButtonCustomImport"
        Me.ButtonCustomImport.Text = "Import from CSV file..."
        '
        'ToolBarCustomSeparator1
        '
        Me.ToolBarCustomSeparator1.Name = "ToolBarCustomSeparator1"
        '
        'ButtonCustomDefaultValue
        '
        Me.ButtonCustomDefaultValue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonCustomDefaultValue.Image = Global.myCustomer.My.Resources.Resources.dataSelect
        Me.ButtonCustomDefaultValue.Name = "ButtonCustomDefaultValue"
        Me.ButtonCustomDefaultValue.Text = "Default values..."
        '
        'ToolCustomDefaultLabel
        '
        Me.ToolCustomDefaultLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomDefaultLabel.Image = Global.myCustomer.My.Resources.Resources.RedPin
        Me.ToolCustomDefaultLabel.Name = "ToolCustomDefaultLabel"
        Me.ToolCustomDefaultLabel.Text = "Save these labels as default"
        '
        'ToolCustomCount
        '
        Me.ToolCustomCount.Name = "ToolCustomCount"
        Me.ToolCustomCount.Text = "0"
        '
        'TabHistory
        '
        Me.TabHistory.Controls.Add(Me.DataGridHistory)
        Me.TabHistory.Controls.Add(Me.ToolAction)
        Me.TabHistory.Name = "TabHistory"
        Me.TabHistory.Text = "History"
        '
        'DataGridHistory
        '
        Me.DataGridHistory.AllowUserToAddRows = False
        Me.DataGridHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.HistoryID, Me.ColActionDate, Me.ColActionStatus, Me.ColActionInfo})
        Me.DataGridHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridHistory.Name = "DataGridHistory"
        Me.DataGridHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'HistoryID
        '
        Me.HistoryID.HeaderText = "Id"
        Me.HistoryID.Name = "HistoryID"
        Me.HistoryID.Visible = False
        '
        'ColActionDate
        '
        Me.ColActionDate.HeaderText = "Date"
        Me.ColActionDate.Name = "ColActionDate"
        '
        'ColActionStatus
        '
        Me.ColActionStatus.HeaderText = "Status"
        Me.ColActionStatus.Name = "ColActionStatus"
        '
        'ColActionInfo
        '
        Me.ColActionInfo.HeaderText = "Information"
        Me.ColActionInfo.Name = "ColActionInfo"
        Me.ColActionInfo.Width = 400
        '
        'ToolAction
        '
        Me.ToolAction.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolLabelAction, Me.ToolActionAdd, Me.ToolActionChange, Me.ToolActionDelete, Me.ToolSeparatorAction1, Me.ToolActionClear, Me.ToolActionExport, Me.ToolActionImport, Me.ToolHistoryCount})
        Me.ToolAction.Name = "ToolAction"
        Me.ToolAction.Size = New System.Drawing.Size(798, 25)
        '
        'ToolLabelAction
        '
        Me.ToolLabelAction.Name = "ToolLabelAction"
        Me.ToolLabelAction.Text = "Last actions"
        '
        'ToolActionAdd
        '
        Me.ToolActionAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionAdd.Image = Global.myCustomer.My.Resources.Resources.HistoricAdd
        Me.ToolActionAdd.Name = "ToolActionAdd"
        Me.ToolActionAdd.Text = "Add action..."
        '
        'ToolActionChange
        '
        Me.ToolActionChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionChange.Image = Global.myCustomer.My.Resources.Resources.HistoricEdit
        Me.ToolActionChange.Name = "ToolActionChange"
        Me.ToolActionChange.Text = "Change selected action..."
        '
        'ToolActionDelete
        '
        Me.ToolActionDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionDelete.Image = Global.myCustomer.My.Resources.Resources.HistoricDelete
        Me.ToolActionDelete.Name = "ToolActionDelete"
        Me.ToolActionDelete.Text = "Delete selected actions..."
        '
        'ToolSeparatorAction1
        '
        Me.ToolSeparatorAction1.Name = "ToolSeparatorAction1"
        '
        'ToolActionClear
        '
        Me.ToolActionClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolActionClear.Name = "ToolActionClear"
        Me.ToolActionClear.Text = "Clear all actions..."
        '
        'ToolActionExport
        '
        Me.ToolActionExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolActionExport.Name = "ToolActionExport"
        Me.ToolActionExport.Text = "Export to CSV file..."
        '
        'ToolActionImport
        '
        Me.ToolActionImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolActionImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.ToolActionImport.Name = "ToolActionImport"
        Me.ToolActionImport.Text = "Import from CSV file..."
        '
        'ToolHistoryCount
        '
        Me.ToolHistoryCount.Name = "ToolHistoryCount"
        Me.ToolHistoryCount.Text = "0"
        '
        'TabInvoice
        '
        Me.TabInvoice.Controls.Add(Me.DataGridInvoice)
        Me.TabInvoice.Controls.Add(Me.ToolBarInvoice)
        Me.TabInvoice.Name = "TabInvoice"
        Me.TabInvoice.Text = "Invoices"
        '
        'DataGridInvoice
        '
        Me.DataGridInvoice.AllowUserToAddRows = False
        Me.DataGridInvoice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridInvoice.Name = "DataGridInvoice"
        Me.DataGridInvoice.ReadOnly = True
        Me.DataGridInvoice.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ToolBarInvoice
        '
        Me.ToolBarInvoice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolInvoiceLabel, Me.ToolInvoiceTypeList, Me.ToolInvoiceAdd, Me.ToolInvoiceSeparator1, Me.ToolInvoiceExport, Me.ToolInvoiceCount})
        Me.ToolBarInvoice.Name = "ToolBarInvoice"
        Me.ToolBarInvoice.Size = New System.Drawing.Size(798, 25)
        '
        'ToolInvoiceLabel
        '
        Me.ToolInvoiceLabel.Name = "ToolInvoiceLabel"
        Me.ToolInvoiceLabel.Text = "Invoices"
        '
        'ToolInvoiceTypeList
        '
        Me.ToolInvoiceTypeList.Name = "ToolInvoiceTypeList"
        Me.ToolInvoiceTypeList.ToolTipText = "Company role in the invoices"
        '
        'ToolInvoiceAdd
        '
        Me.ToolInvoiceAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolInvoiceAdd.Image = Global.myCustomer.My.Resources.Resources.AddTable
        Me.ToolInvoiceAdd.Name = "ToolInvoiceAdd"
        Me.ToolInvoiceAdd.Text = "Add invoice..."
        '
        'ToolInvoiceSeparator1
        '
        Me.ToolInvoiceSeparator1.Name = "ToolInvoiceSeparator1"
        '
        'ToolInvoiceExport
        '
        Me.ToolInvoiceExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolInvoiceExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolInvoiceExport.Name = "ToolInvoiceExport"
        Me.ToolInvoiceExport.Text = "Export to CSV file..."
        '
        'ToolInvoiceCount
        '
        Me.ToolInvoiceCount.Name = "ToolInvoiceCount"
        Me.ToolInvoiceCount.Text = "0"
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(874, 22)
        '
        'StatusInfoErrorButton
        '
        Me.StatusInfoErrorButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StatusInfoErrorButton.Image = Global.myCustomer.My.Resources.Resources.Hint
        Me.StatusInfoErrorButton.Name = "StatusInfoErrorButton"
        Me.StatusInfoErrorButton.Text = "Errors"
        Me.StatusInfoErrorButton.ToolTipText = "Display the last errors..."
        '
        'StatusInfoLabel
        '
        Me.StatusInfoLabel.Name = "StatusInfoLabel"
        '
        'CompanyDialog
        '
        Me.ClientSize = New System.Drawing.Size(874, 560)
        Me.Controls.Add(Me.TabCompany)
        Me.Controls.Add(Me.ToolBarName)
        Me.Controls.Add(Me.ToolBarCommand)
        Me.Controls.Add(Me.StatusInfobar)
        Me.KeyPreview = True
        Me.Name = "CompanyDialog"
        Me.Text = "Company Card"
        CType(Me.AddressContainer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridColleague, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabIdentity.ResumeLayout(False)
        Me.TabCompany.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolBarName As System.Windows.Forms.ToolStrip
    Friend WithEvents LabelGroup As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TextGroup As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents LabelCompany As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TextCompany As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ComboCountry As System.Windows.Forms.ComboBox
    Friend WithEvents ComboState As System.Windows.Forms.ComboBox
    Friend WithEvents LabelStatePro As System.Windows.Forms.Label
    Friend WithEvents LabeCountryPro As System.Windows.Forms.Label
    Friend WithEvents TextCity As System.Windows.Forms.TextBox
    Friend WithEvents TextZipCode As System.Windows.Forms.TextBox
    Friend WithEvents LabelCityPro As System.Windows.Forms.Label
    Friend WithEvents TextStreet As System.Windows.Forms.TextBox
    Friend WithEvents LabelStreetPro As System.Windows.Forms.Label
    Friend WithEvents LabelZipCodePro As System.Windows.Forms.Label
    Friend WithEvents LabelDateCreate As System.Windows.Forms.ToolStripLabel
    Friend WithEvents LabelDateChange As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents PictureLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolBarAddress As System.Windows.Forms.ToolStrip
    Friend WithEvents LabelAddress As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ComboAddressType As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ButtonAddressDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuLogo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuLogoLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuLogoClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddressContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents ButtonStar1 As System.Windows.Forms.Button
    Friend WithEvents ImageListStar As System.Windows.Forms.ImageList
    Friend WithEvents ButtonStar4 As System.Windows.Forms.Button
    Friend WithEvents ButtonStar3 As System.Windows.Forms.Button
    Friend WithEvents ButtonStar2 As System.Windows.Forms.Button
    Friend WithEvents ButtonDisplayZipcod As System.Windows.Forms.Button
    Friend WithEvents ButtonListCompany As System.Windows.Forms.ToolStripButton
    Friend WithEvents CheckReminder As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPersonal As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonAddressEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonAddressAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonAddressClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonBarAddressSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolBarNameSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonImport As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ButtonImportVCard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonCategorySelect As System.Windows.Forms.Button
    Friend WithEvents ComboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCategory As System.Windows.Forms.Label
    Friend WithEvents TextWebSite As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonWebEditLink As System.Windows.Forms.Button
    Friend WithEvents ButtonWebClearLink As System.Windows.Forms.Button
    Friend WithEvents LabelWebSite As System.Windows.Forms.Label
End Class
