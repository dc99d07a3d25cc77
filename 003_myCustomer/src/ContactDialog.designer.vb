Partial Class ContactDialog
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
        Me.ImageListGender = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuPhoto = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuLogoLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuLogoClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarCommand = New System.Windows.Forms.ToolStrip()
        Me.ButtonIdentity = New System.Windows.Forms.ToolStripButton()
        Me.ButtonDetails = New System.Windows.Forms.ToolStripButton()
        Me.ButtonHistory = New System.Windows.Forms.ToolStripButton()
        Me.ButtonLink = New System.Windows.Forms.ToolStripButton()
        Me.ButtonInvoice = New System.Windows.Forms.ToolStripButton()
        Me.Cancel_Button = New System.Windows.Forms.ToolStripButton()
        Me.OK_Button = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarCommandSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolBarName = New System.Windows.Forms.ToolStrip()
        Me.ComboTitle = New System.Windows.Forms.ToolStripComboBox()
        Me.LabelFirstname = New System.Windows.Forms.ToolStripLabel()
        Me.TextFirstname = New System.Windows.Forms.ToolStripTextBox()
        Me.LabelLastname = New System.Windows.Forms.ToolStripLabel()
        Me.TextLastname = New System.Windows.Forms.ToolStripTextBox()
        Me.ComboSuffixe = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolBarSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonImport = New System.Windows.Forms.ToolStripSplitButton()
        Me.ButtonImportVCard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonImportXmlV3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonImportSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonImportCompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonExport = New System.Windows.Forms.ToolStripSplitButton()
        Me.ButtonExportVCard = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutlookLinked = New System.Windows.Forms.ToolStripSplitButton()
        Me.OutlookLinkedDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutlookLinkedSynchronize = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutlookLinkedSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OutlookLinkedImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutlookLinkedExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelDateChange = New System.Windows.Forms.ToolStripLabel()
        Me.LabelDateCreate = New System.Windows.Forms.ToolStripLabel()
        Me.TabCustomer = New ControlTabLess.TabLessControl()
        Me.TabIdentity = New System.Windows.Forms.TabPage()
        Me.AddressContainer = New System.Windows.Forms.SplitContainer()
        Me.ToolBarAddress = New System.Windows.Forms.ToolStrip()
        Me.ToolAddressLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolAddressListType = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolAddressAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolAddressEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolAddressDelete = New System.Windows.Forms.ToolStripButton()
        Me.ButtonAddressSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonAddressMap = New System.Windows.Forms.ToolStripSplitButton()
        Me.ButtonAddressMapGoogle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonAddressMapRequest = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonAddressSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolAddressClear = New System.Windows.Forms.ToolStripButton()
        Me.LabelStreet = New System.Windows.Forms.Label()
        Me.TextStreet = New System.Windows.Forms.TextBox()
        Me.LabelZipCode = New System.Windows.Forms.Label()
        Me.TextZipCode = New System.Windows.Forms.TextBox()
        Me.ButtonDisplayZipcod = New System.Windows.Forms.Button()
        Me.LabelCity = New System.Windows.Forms.Label()
        Me.TextCity = New System.Windows.Forms.TextBox()
        Me.LabelState = New System.Windows.Forms.Label()
        Me.ComboState = New System.Windows.Forms.ComboBox()
        Me.LabelCountry = New System.Windows.Forms.Label()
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
        Me.ButtonStar4 = New System.Windows.Forms.Button()
        Me.ButtonStar3 = New System.Windows.Forms.Button()
        Me.ButtonStar2 = New System.Windows.Forms.Button()
        Me.ButtonStar1 = New System.Windows.Forms.Button()
        Me.PictureLogo = New System.Windows.Forms.PictureBox()
        Me.PanelIdentity = New System.Windows.Forms.Panel()
        Me.LabelSecondName = New System.Windows.Forms.Label()
        Me.TextSecondName = New System.Windows.Forms.TextBox()
        Me.LabelSurname = New System.Windows.Forms.Label()
        Me.TextSurname = New System.Windows.Forms.TextBox()
        Me.LabelGender = New System.Windows.Forms.Label()
        Me.LabelGenderType = New System.Windows.Forms.Label()
        Me.LabelNationality = New System.Windows.Forms.Label()
        Me.ComboNationality = New System.Windows.Forms.ComboBox()
        Me.ButtonNationalitySelect = New System.Windows.Forms.Button()
        Me.PanelEmail = New System.Windows.Forms.Panel()
        Me.DataGridEmail = New System.Windows.Forms.DataGridView()
        Me.ColEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColEmailType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ToolBarEmail = New System.Windows.Forms.ToolStrip()
        Me.ToolEmailEmail = New System.Windows.Forms.ToolStripButton()
        Me.ToolEmailSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolEmailExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolEmailImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolEmailClear = New System.Windows.Forms.ToolStripButton()
        Me.PanelPhone = New System.Windows.Forms.Panel()
        Me.DataGridPhone = New System.Windows.Forms.DataGridView()
        Me.ColPhone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPhoneType = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ToolBarPhone = New System.Windows.Forms.ToolStrip()
        Me.ToolPhoneCall = New System.Windows.Forms.ToolStripButton()
        Me.ToolPhoneSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolPhoneExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolPhoneImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolPhoneClear = New System.Windows.Forms.ToolStripButton()
        Me.TabDetail = New System.Windows.Forms.TabPage()
        Me.DetailContainer = New System.Windows.Forms.SplitContainer()
        Me.CheckBirthday = New System.Windows.Forms.CheckBox()
        Me.DateBirthday = New System.Windows.Forms.DateTimePicker()
        Me.LabelPartner = New System.Windows.Forms.Label()
        Me.TextPartner = New System.Windows.Forms.TextBox()
        Me.ButtonSelectPartner = New System.Windows.Forms.Button()
        Me.CheckMariage = New System.Windows.Forms.CheckBox()
        Me.DateMariage = New System.Windows.Forms.DateTimePicker()
        Me.CheckDeath = New System.Windows.Forms.CheckBox()
        Me.DateDeath = New System.Windows.Forms.DateTimePicker()
        Me.CheckCelebration = New System.Windows.Forms.CheckBox()
        Me.DateCelebration = New System.Windows.Forms.DateTimePicker()
        Me.LabelCelebration = New System.Windows.Forms.Label()
        Me.TextCelebration = New System.Windows.Forms.TextBox()
        Me.PanelDetailProfessional = New System.Windows.Forms.Panel()
        Me.LabelCompany = New System.Windows.Forms.Label()
        Me.TextCompany = New System.Windows.Forms.TextBox()
        Me.ButtonSelectCompany = New System.Windows.Forms.Button()
        Me.LabelJob = New System.Windows.Forms.Label()
        Me.TextJob = New System.Windows.Forms.TextBox()
        Me.DataGridColleague = New System.Windows.Forms.DataGridView()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lastname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Phone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Email = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.changed = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.PanelCustom = New System.Windows.Forms.Panel()
        Me.DataGridCustom = New System.Windows.Forms.DataGridView()
        Me.ColCustomLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCustomInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolBarCustom = New System.Windows.Forms.ToolStrip()
        Me.ToolCustomLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolCustomClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCustomDefaultValue = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomDefaultLabel = New System.Windows.Forms.ToolStripButton()
        Me.ToolCustomCount = New System.Windows.Forms.ToolStripLabel()
        Me.PanelNotes = New System.Windows.Forms.Panel()
        Me.TextNotes = New System.Windows.Forms.TextBox()
        Me.ToolBarNotes = New System.Windows.Forms.ToolStrip()
        Me.ToolNotesLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolNotesDate = New System.Windows.Forms.ToolStripButton()
        Me.ToolNotesFile = New System.Windows.Forms.ToolStripButton()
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
        Me.ToolLinkCount = New System.Windows.Forms.ToolStripLabel()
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
        CType(Me.DetailContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridColleague, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridLink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCustomer.SuspendLayout()
        Me.TabIdentity.SuspendLayout()
        Me.TabDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListStar
        '
        Me.ImageListStar.Images.Add("starNo", New System.Drawing.Bitmap(16, 16))
        Me.ImageListStar.Images.Add("starYes", New System.Drawing.Bitmap(16, 16))
        '
        'ImageListGender
        '
        Me.ImageListGender.Images.Add("Unknown", New System.Drawing.Bitmap(16, 16))
        Me.ImageListGender.Images.Add("Female", New System.Drawing.Bitmap(16, 16))
        Me.ImageListGender.Images.Add("Male", New System.Drawing.Bitmap(16, 16))
        '
        'ContextMenuPhoto
        '
        Me.ContextMenuPhoto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuLogoLoad, Me.MenuLogoClear})
        Me.ContextMenuPhoto.Name = "ContextMenuPhoto"
        '
        'MenuLogoLoad
        '
        Me.MenuLogoLoad.Image = Global.myCustomer.My.Resources.Resources.Image
        Me.MenuLogoLoad.Name = "MenuLogoLoad"
        Me.MenuLogoLoad.Text = "&Load photo from file..."
        '
        'MenuLogoClear
        '
        Me.MenuLogoClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.MenuLogoClear.Name = "MenuLogoClear"
        Me.MenuLogoClear.Text = "&Clear photo..."
        '
        'ToolBarCommand
        '
        Me.ToolBarCommand.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolBarCommand.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarCommand.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonIdentity, Me.ButtonDetails, Me.ButtonHistory, Me.ButtonLink, Me.ButtonInvoice, Me.ToolBarSeparator1, Me.ButtonImport, Me.ButtonExport, Me.OutlookLinked, Me.ToolBarCommandSeparator, Me.OK_Button, Me.Cancel_Button})
        Me.ToolBarCommand.Name = "ToolBarCommand"
        Me.ToolBarCommand.Size = New System.Drawing.Size(76, 538)
        '
        'ButtonIdentity
        '
        Me.ButtonIdentity.Enabled = False
        Me.ButtonIdentity.Image = Global.myCustomer.My.Resources.Resources.contact_48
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
        'ButtonLink
        '
        Me.ButtonLink.Image = Global.myCustomer.My.Resources.Resources.FileLinkx48
        Me.ButtonLink.Name = "ButtonLink"
        Me.ButtonLink.Text = "Links"
        Me.ButtonLink.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonInvoice
        '
        Me.ButtonInvoice.Image = Global.myCustomer.My.Resources.Resources.Shopping
        Me.ButtonInvoice.Name = "ButtonInvoice"
        Me.ButtonInvoice.Text = "Invoices"
        Me.ButtonInvoice.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Image = Global.myCustomer.My.Resources.Resources.Cancelx32
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'OK_Button
        '
        Me.OK_Button.Enabled = False
        Me.OK_Button.Image = Global.myCustomer.My.Resources.Resources.Yesx32
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Text = "OK"
        Me.OK_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolBarSeparator1
        '
        Me.ToolBarSeparator1.Name = "ToolBarSeparator1"
        '
        'ButtonImport
        '
        Me.ButtonImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonImportVCard, Me.ButtonImportXmlV3, Me.ButtonImportSeparator1, Me.ButtonImportCompany})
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
        'ButtonImportCompany
        '
        Me.ButtonImportCompany.Image = Global.myCustomer.My.Resources.Resources.Companyx16
        Me.ButtonImportCompany.Name = "ButtonImportCompany"
        Me.ButtonImportCompany.Text = "Import from Company..."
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
        'ToolBarName
        '
        Me.ToolBarName.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarName.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComboTitle, Me.LabelFirstname, Me.TextFirstname, Me.LabelLastname, Me.TextLastname, Me.ComboSuffixe, Me.LabelDateChange, Me.LabelDateCreate})
        Me.ToolBarName.Name = "ToolBarName"
        Me.ToolBarName.Size = New System.Drawing.Size(798, 25)
        '
        'ComboTitle
        '
        Me.ComboTitle.Name = "ComboTitle"
        Me.ComboTitle.Size = New System.Drawing.Size(75, 25)
        Me.ComboTitle.ToolTipText = "Title"
        '
        'LabelFirstname
        '
        Me.LabelFirstname.Name = "LabelFirstname"
        Me.LabelFirstname.Text = "First name"
        '
        'TextFirstname
        '
        Me.TextFirstname.Name = "TextFirstname"
        Me.TextFirstname.Size = New System.Drawing.Size(120, 25)
        ' Mono sizes a tool strip text box from its text alone: the minimum width keeps an empty box visible.
        Me.TextFirstname.TextBox.MinimumSize = New System.Drawing.Size(120, 0)
        '
        'LabelLastname
        '
        Me.LabelLastname.Name = "LabelLastname"
        Me.LabelLastname.Text = "Last name"
        '
        'TextLastname
        '
        Me.TextLastname.Name = "TextLastname"
        Me.TextLastname.Size = New System.Drawing.Size(120, 25)
        Me.TextLastname.TextBox.MinimumSize = New System.Drawing.Size(120, 0)
        Me.TextLastname.ToolTipText = "Required"
        '
        'ComboSuffixe
        '
        Me.ComboSuffixe.Items.AddRange(New Object() {"", "Jr.", "Sr.", "II", "III"})
        Me.ComboSuffixe.Name = "ComboSuffixe"
        Me.ComboSuffixe.Size = New System.Drawing.Size(60, 25)
        Me.ComboSuffixe.ToolTipText = "Suffix"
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
        'TabCustomer
        '
        Me.TabCustomer.Controls.Add(Me.TabIdentity)
        Me.TabCustomer.Controls.Add(Me.TabDetail)
        Me.TabCustomer.Controls.Add(Me.TabHistory)
        Me.TabCustomer.Controls.Add(Me.TabLink)
        Me.TabCustomer.Controls.Add(Me.TabInvoice)
        Me.TabCustomer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCustomer.Name = "TabCustomer"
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
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelStreet)
        Me.AddressContainer.Panel1.Controls.Add(Me.TextStreet)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelZipCode)
        Me.AddressContainer.Panel1.Controls.Add(Me.TextZipCode)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonDisplayZipcod)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelCity)
        Me.AddressContainer.Panel1.Controls.Add(Me.TextCity)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelState)
        Me.AddressContainer.Panel1.Controls.Add(Me.ComboState)
        Me.AddressContainer.Panel1.Controls.Add(Me.LabelCountry)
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
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonStar4)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonStar3)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonStar2)
        Me.AddressContainer.Panel1.Controls.Add(Me.ButtonStar1)
        Me.AddressContainer.Panel1.Controls.Add(Me.PictureLogo)
        '
        'AddressContainer.Panel2
        '
        Me.AddressContainer.Panel2.Controls.Add(Me.PanelPhone)
        Me.AddressContainer.Panel2.Controls.Add(Me.PanelEmail)
        Me.AddressContainer.Panel2.Controls.Add(Me.PanelIdentity)
        '
        'ToolBarAddress
        '
        Me.ToolBarAddress.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolAddressLabel, Me.ToolAddressListType, Me.ToolAddressAdd, Me.ToolAddressEdit, Me.ToolAddressDelete, Me.ButtonAddressSeparator1, Me.ButtonAddressMap, Me.ButtonAddressSeparator2, Me.ToolAddressClear})
        Me.ToolBarAddress.Name = "ToolBarAddress"
        Me.ToolBarAddress.Size = New System.Drawing.Size(400, 25)
        '
        'ToolAddressLabel
        '
        Me.ToolAddressLabel.Name = "ToolAddressLabel"
        Me.ToolAddressLabel.Text = "Address"
        '
        'ToolAddressListType
        '
        Me.ToolAddressListType.Name = "ToolAddressListType"
        Me.ToolAddressListType.ToolTipText = "Address type"
        '
        'ToolAddressAdd
        '
        Me.ToolAddressAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolAddressAdd.Image = Global.myCustomer.My.Resources.Resources.Add
        Me.ToolAddressAdd.Name = "ToolAddressAdd"
        Me.ToolAddressAdd.Text = "Add address type..."
        '
        'ToolAddressEdit
        '
        Me.ToolAddressEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolAddressEdit.Image = Global.myCustomer.My.Resources.Resources.Modify
        Me.ToolAddressEdit.Name = "ToolAddressEdit"
        Me.ToolAddressEdit.Text = "Rename address type..."
        '
        'ToolAddressDelete
        '
        Me.ToolAddressDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolAddressDelete.Image = Global.myCustomer.My.Resources.Resources.Delete
        Me.ToolAddressDelete.Name = "ToolAddressDelete"
        Me.ToolAddressDelete.Text = "Delete address..."
        '
        'ButtonAddressSeparator1
        '
        Me.ButtonAddressSeparator1.Name = "ButtonAddressSeparator1"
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
        'ButtonAddressSeparator2
        '
        Me.ButtonAddressSeparator2.Name = "ButtonAddressSeparator2"
        '
        'ToolAddressClear
        '
        Me.ToolAddressClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolAddressClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolAddressClear.Name = "ToolAddressClear"
        Me.ToolAddressClear.Text = "Clear address fields..."
        '
        'LabelStreet
        '
        Me.LabelStreet.Location = New System.Drawing.Point(8, 35)
        Me.LabelStreet.Name = "LabelStreet"
        Me.LabelStreet.Size = New System.Drawing.Size(100, 20)
        Me.LabelStreet.Text = "Street"
        '
        'TextStreet
        '
        Me.TextStreet.Location = New System.Drawing.Point(110, 32)
        Me.TextStreet.Name = "TextStreet"
        Me.TextStreet.Size = New System.Drawing.Size(270, 20)
        '
        'LabelZipCode
        '
        Me.LabelZipCode.Location = New System.Drawing.Point(8, 61)
        Me.LabelZipCode.Name = "LabelZipCode"
        Me.LabelZipCode.Size = New System.Drawing.Size(100, 20)
        Me.LabelZipCode.Text = "Zip code"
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
        'LabelCity
        '
        Me.LabelCity.Location = New System.Drawing.Point(8, 87)
        Me.LabelCity.Name = "LabelCity"
        Me.LabelCity.Size = New System.Drawing.Size(100, 20)
        Me.LabelCity.Text = "City"
        '
        'TextCity
        '
        Me.TextCity.Location = New System.Drawing.Point(110, 84)
        Me.TextCity.Name = "TextCity"
        Me.TextCity.Size = New System.Drawing.Size(270, 20)
        '
        'LabelState
        '
        Me.LabelState.Location = New System.Drawing.Point(8, 113)
        Me.LabelState.Name = "LabelState"
        Me.LabelState.Size = New System.Drawing.Size(100, 20)
        Me.LabelState.Text = "State"
        '
        'ComboState
        '
        Me.ComboState.Location = New System.Drawing.Point(110, 110)
        Me.ComboState.Name = "ComboState"
        Me.ComboState.Size = New System.Drawing.Size(270, 21)
        '
        'LabelCountry
        '
        Me.LabelCountry.Location = New System.Drawing.Point(8, 139)
        Me.LabelCountry.Name = "LabelCountry"
        Me.LabelCountry.Size = New System.Drawing.Size(100, 20)
        Me.LabelCountry.Text = "Country"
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
        'ButtonStar4
        '
        Me.ButtonStar4.ImageIndex = 0
        Me.ButtonStar4.ImageList = Me.ImageListStar
        Me.ButtonStar4.Location = New System.Drawing.Point(80, 280)
        Me.ButtonStar4.Name = "ButtonStar4"
        Me.ButtonStar4.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar4, "Rank 4/4")
        '
        'ButtonStar3
        '
        Me.ButtonStar3.ImageIndex = 0
        Me.ButtonStar3.ImageList = Me.ImageListStar
        Me.ButtonStar3.Location = New System.Drawing.Point(80, 306)
        Me.ButtonStar3.Name = "ButtonStar3"
        Me.ButtonStar3.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar3, "Rank 3/4")
        '
        'ButtonStar2
        '
        Me.ButtonStar2.ImageIndex = 0
        Me.ButtonStar2.ImageList = Me.ImageListStar
        Me.ButtonStar2.Location = New System.Drawing.Point(80, 332)
        Me.ButtonStar2.Name = "ButtonStar2"
        Me.ButtonStar2.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar2, "Rank 2/4")
        '
        'ButtonStar1
        '
        Me.ButtonStar1.ImageIndex = 0
        Me.ButtonStar1.ImageList = Me.ImageListStar
        Me.ButtonStar1.Location = New System.Drawing.Point(80, 358)
        Me.ButtonStar1.Name = "ButtonStar1"
        Me.ButtonStar1.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonStar1, "Rank 1/4")
        '
        'PictureLogo
        '
        Me.PictureLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureLogo.ContextMenuStrip = Me.ContextMenuPhoto
        Me.PictureLogo.Location = New System.Drawing.Point(110, 280)
        Me.PictureLogo.Name = "PictureLogo"
        Me.PictureLogo.Size = New System.Drawing.Size(270, 200)
        Me.PictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ToolTipLanguage.SetToolTip(Me.PictureLogo, "Photo: double-click or right-click to change it")
        '
        'PanelIdentity
        '
        Me.PanelIdentity.Controls.Add(Me.LabelSecondName)
        Me.PanelIdentity.Controls.Add(Me.TextSecondName)
        Me.PanelIdentity.Controls.Add(Me.LabelSurname)
        Me.PanelIdentity.Controls.Add(Me.TextSurname)
        Me.PanelIdentity.Controls.Add(Me.LabelGender)
        Me.PanelIdentity.Controls.Add(Me.LabelGenderType)
        Me.PanelIdentity.Controls.Add(Me.LabelNationality)
        Me.PanelIdentity.Controls.Add(Me.ComboNationality)
        Me.PanelIdentity.Controls.Add(Me.ButtonNationalitySelect)
        Me.PanelIdentity.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelIdentity.Name = "PanelIdentity"
        Me.PanelIdentity.Size = New System.Drawing.Size(390, 110)
        '
        'LabelSecondName
        '
        Me.LabelSecondName.Location = New System.Drawing.Point(8, 9)
        Me.LabelSecondName.Name = "LabelSecondName"
        Me.LabelSecondName.Size = New System.Drawing.Size(100, 20)
        Me.LabelSecondName.Text = "Second name"
        '
        'TextSecondName
        '
        Me.TextSecondName.Location = New System.Drawing.Point(110, 6)
        Me.TextSecondName.Name = "TextSecondName"
        Me.TextSecondName.Size = New System.Drawing.Size(270, 20)
        '
        'LabelSurname
        '
        Me.LabelSurname.Location = New System.Drawing.Point(8, 35)
        Me.LabelSurname.Name = "LabelSurname"
        Me.LabelSurname.Size = New System.Drawing.Size(100, 20)
        Me.LabelSurname.Text = "Nickname"
        '
        'TextSurname
        '
        Me.TextSurname.Location = New System.Drawing.Point(110, 32)
        Me.TextSurname.Name = "TextSurname"
        Me.TextSurname.Size = New System.Drawing.Size(270, 20)
        '
        'LabelGender
        '
        Me.LabelGender.Location = New System.Drawing.Point(8, 61)
        Me.LabelGender.Name = "LabelGender"
        Me.LabelGender.Size = New System.Drawing.Size(100, 20)
        Me.LabelGender.Text = "Gender"
        '
        'LabelGenderType
        '
        Me.LabelGenderType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelGenderType.ImageIndex = 0
        Me.LabelGenderType.ImageList = Me.ImageListGender
        Me.LabelGenderType.Location = New System.Drawing.Point(110, 57)
        Me.LabelGenderType.Name = "LabelGenderType"
        Me.LabelGenderType.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.LabelGenderType, "Gender: double-click to change it")
        '
        'LabelNationality
        '
        Me.LabelNationality.Location = New System.Drawing.Point(8, 87)
        Me.LabelNationality.Name = "LabelNationality"
        Me.LabelNationality.Size = New System.Drawing.Size(100, 20)
        Me.LabelNationality.Text = "Nationality"
        '
        'ComboNationality
        '
        Me.ComboNationality.Location = New System.Drawing.Point(110, 84)
        Me.ComboNationality.Name = "ComboNationality"
        Me.ComboNationality.Size = New System.Drawing.Size(242, 21)
        '
        'ButtonNationalitySelect
        '
        Me.ButtonNationalitySelect.Image = Global.myCustomer.My.Resources.Resources.Nationality
        Me.ButtonNationalitySelect.Location = New System.Drawing.Point(356, 82)
        Me.ButtonNationalitySelect.Name = "ButtonNationalitySelect"
        Me.ButtonNationalitySelect.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonNationalitySelect, "Select nationalities...")
        '
        'PanelEmail
        '
        Me.PanelEmail.Controls.Add(Me.DataGridEmail)
        Me.PanelEmail.Controls.Add(Me.ToolBarEmail)
        Me.PanelEmail.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEmail.Name = "PanelEmail"
        Me.PanelEmail.Size = New System.Drawing.Size(390, 170)
        '
        'DataGridEmail
        '
        Me.DataGridEmail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColEmail, Me.ColEmailType})
        Me.DataGridEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridEmail.Name = "DataGridEmail"
        '
        'ColEmail
        '
        Me.ColEmail.HeaderText = "Email"
        Me.ColEmail.Name = "ColEmail"
        Me.ColEmail.Width = 180
        '
        'ColEmailType
        '
        Me.ColEmailType.HeaderText = "Type"
        Me.ColEmailType.Name = "ColEmailType"
        '
        'ToolBarEmail
        '
        Me.ToolBarEmail.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolEmailEmail, Me.ToolEmailSeparator1, Me.ToolEmailExport, Me.ToolEmailImport, Me.ToolEmailClear})
        Me.ToolBarEmail.Name = "ToolBarEmail"
        Me.ToolBarEmail.Size = New System.Drawing.Size(396, 25)
        '
        'ToolEmailEmail
        '
        Me.ToolEmailEmail.Image = Global.myCustomer.My.Resources.Resources.eMail
        Me.ToolEmailEmail.Name = "ToolEmailEmail"
        Me.ToolEmailEmail.Text = "Emails"
        Me.ToolEmailEmail.ToolTipText = "Write to the selected email..."
        '
        'ToolEmailSeparator1
        '
        Me.ToolEmailSeparator1.Name = "ToolEmailSeparator1"
        '
        'ToolEmailExport
        '
        Me.ToolEmailExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolEmailExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolEmailExport.Name = "ToolEmailExport"
        Me.ToolEmailExport.Text = "Export to CSV file..."
        '
        'ToolEmailImport
        '
        Me.ToolEmailImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolEmailImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.ToolEmailImport.Name = "ToolEmailImport"
        Me.ToolEmailImport.Text = "Import from CSV file..."
        '
        'ToolEmailClear
        '
        Me.ToolEmailClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolEmailClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolEmailClear.Name = "ToolEmailClear"
        Me.ToolEmailClear.Text = "Clear all emails..."
        '
        'PanelPhone
        '
        Me.PanelPhone.Controls.Add(Me.DataGridPhone)
        Me.PanelPhone.Controls.Add(Me.ToolBarPhone)
        Me.PanelPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPhone.Name = "PanelPhone"
        '
        'DataGridPhone
        '
        Me.DataGridPhone.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColPhone, Me.ColPhoneType})
        Me.DataGridPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridPhone.Name = "DataGridPhone"
        '
        'ColPhone
        '
        Me.ColPhone.HeaderText = "Phone"
        Me.ColPhone.Name = "ColPhone"
        Me.ColPhone.Width = 180
        '
        'ColPhoneType
        '
        Me.ColPhoneType.HeaderText = "Type"
        Me.ColPhoneType.Name = "ColPhoneType"
        '
        'ToolBarPhone
        '
        Me.ToolBarPhone.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolPhoneCall, Me.ToolPhoneSeparator1, Me.ToolPhoneExport, Me.ToolPhoneImport, Me.ToolPhoneClear})
        Me.ToolBarPhone.Name = "ToolBarPhone"
        Me.ToolBarPhone.Size = New System.Drawing.Size(396, 25)
        '
        'ToolPhoneCall
        '
        Me.ToolPhoneCall.Image = Global.myCustomer.My.Resources.Resources.telephone
        Me.ToolPhoneCall.Name = "ToolPhoneCall"
        Me.ToolPhoneCall.Text = "Phones"
        Me.ToolPhoneCall.ToolTipText = "Call the selected number..."
        '
        'ToolPhoneSeparator1
        '
        Me.ToolPhoneSeparator1.Name = "ToolPhoneSeparator1"
        '
        'ToolPhoneExport
        '
        Me.ToolPhoneExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolPhoneExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolPhoneExport.Name = "ToolPhoneExport"
        Me.ToolPhoneExport.Text = "Export to CSV file..."
        '
        'ToolPhoneImport
        '
        Me.ToolPhoneImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolPhoneImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.ToolPhoneImport.Name = "ToolPhoneImport"
        Me.ToolPhoneImport.Text = "Import from CSV file..."
        '
        'ToolPhoneClear
        '
        Me.ToolPhoneClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolPhoneClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolPhoneClear.Name = "ToolPhoneClear"
        Me.ToolPhoneClear.Text = "Clear all phones..."
        '
        'TabDetail
        '
        Me.TabDetail.Controls.Add(Me.DetailContainer)
        Me.TabDetail.Name = "TabDetail"
        Me.TabDetail.Text = "Details"
        '
        'DetailContainer
        '
        Me.DetailContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.DetailContainer.Name = "DetailContainer"
        Me.DetailContainer.Size = New System.Drawing.Size(800, 500)
        Me.DetailContainer.SplitterDistance = 400
        '
        'DetailContainer.Panel1
        '
        Me.DetailContainer.Panel1.Controls.Add(Me.CheckBirthday)
        Me.DetailContainer.Panel1.Controls.Add(Me.DateBirthday)
        Me.DetailContainer.Panel1.Controls.Add(Me.LabelPartner)
        Me.DetailContainer.Panel1.Controls.Add(Me.TextPartner)
        Me.DetailContainer.Panel1.Controls.Add(Me.ButtonSelectPartner)
        Me.DetailContainer.Panel1.Controls.Add(Me.CheckMariage)
        Me.DetailContainer.Panel1.Controls.Add(Me.DateMariage)
        Me.DetailContainer.Panel1.Controls.Add(Me.CheckDeath)
        Me.DetailContainer.Panel1.Controls.Add(Me.DateDeath)
        Me.DetailContainer.Panel1.Controls.Add(Me.CheckCelebration)
        Me.DetailContainer.Panel1.Controls.Add(Me.DateCelebration)
        Me.DetailContainer.Panel1.Controls.Add(Me.LabelCelebration)
        Me.DetailContainer.Panel1.Controls.Add(Me.TextCelebration)
        Me.DetailContainer.Panel1.Controls.Add(Me.PanelDetailProfessional)
        Me.DetailContainer.Panel1.Padding = New System.Windows.Forms.Padding(0, 166, 0, 0)
        '
        'DetailContainer.Panel2
        '
        Me.DetailContainer.Panel2.Controls.Add(Me.PanelNotes)
        Me.DetailContainer.Panel2.Controls.Add(Me.PanelCustom)
        '
        'CheckBirthday
        '
        Me.CheckBirthday.Location = New System.Drawing.Point(8, 6)
        Me.CheckBirthday.Name = "CheckBirthday"
        Me.CheckBirthday.Size = New System.Drawing.Size(100, 20)
        Me.CheckBirthday.Text = "Birthday"
        '
        'DateBirthday
        '
        Me.DateBirthday.Enabled = False
        Me.DateBirthday.Location = New System.Drawing.Point(110, 6)
        Me.DateBirthday.Name = "DateBirthday"
        Me.DateBirthday.Size = New System.Drawing.Size(250, 20)
        '
        'LabelPartner
        '
        Me.LabelPartner.Location = New System.Drawing.Point(8, 35)
        Me.LabelPartner.Name = "LabelPartner"
        Me.LabelPartner.Size = New System.Drawing.Size(100, 20)
        Me.LabelPartner.Text = "Partner"
        '
        'TextPartner
        '
        Me.TextPartner.Location = New System.Drawing.Point(110, 32)
        Me.TextPartner.Name = "TextPartner"
        Me.TextPartner.Size = New System.Drawing.Size(242, 20)
        '
        'ButtonSelectPartner
        '
        Me.ButtonSelectPartner.Image = Global.myCustomer.My.Resources.Resources.Boss
        Me.ButtonSelectPartner.Location = New System.Drawing.Point(356, 30)
        Me.ButtonSelectPartner.Name = "ButtonSelectPartner"
        Me.ButtonSelectPartner.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectPartner, "Select partner...")
        '
        'CheckMariage
        '
        Me.CheckMariage.Location = New System.Drawing.Point(8, 58)
        Me.CheckMariage.Name = "CheckMariage"
        Me.CheckMariage.Size = New System.Drawing.Size(100, 20)
        Me.CheckMariage.Text = "Marriage"
        '
        'DateMariage
        '
        Me.DateMariage.Enabled = False
        Me.DateMariage.Location = New System.Drawing.Point(110, 58)
        Me.DateMariage.Name = "DateMariage"
        Me.DateMariage.Size = New System.Drawing.Size(250, 20)
        '
        'CheckDeath
        '
        Me.CheckDeath.Location = New System.Drawing.Point(8, 84)
        Me.CheckDeath.Name = "CheckDeath"
        Me.CheckDeath.Size = New System.Drawing.Size(100, 20)
        Me.CheckDeath.Text = "Death"
        '
        'DateDeath
        '
        Me.DateDeath.Enabled = False
        Me.DateDeath.Location = New System.Drawing.Point(110, 84)
        Me.DateDeath.Name = "DateDeath"
        Me.DateDeath.Size = New System.Drawing.Size(250, 20)
        '
        'CheckCelebration
        '
        Me.CheckCelebration.Location = New System.Drawing.Point(8, 110)
        Me.CheckCelebration.Name = "CheckCelebration"
        Me.CheckCelebration.Size = New System.Drawing.Size(100, 20)
        Me.CheckCelebration.Text = "Celebration"
        '
        'DateCelebration
        '
        Me.DateCelebration.Enabled = False
        Me.DateCelebration.Location = New System.Drawing.Point(110, 110)
        Me.DateCelebration.Name = "DateCelebration"
        Me.DateCelebration.Size = New System.Drawing.Size(250, 20)
        '
        'LabelCelebration
        '
        Me.LabelCelebration.Enabled = False
        Me.LabelCelebration.Location = New System.Drawing.Point(8, 139)
        Me.LabelCelebration.Name = "LabelCelebration"
        Me.LabelCelebration.Size = New System.Drawing.Size(100, 20)
        Me.LabelCelebration.Text = "Reason"
        '
        'TextCelebration
        '
        Me.TextCelebration.Enabled = False
        Me.TextCelebration.Location = New System.Drawing.Point(110, 136)
        Me.TextCelebration.Name = "TextCelebration"
        Me.TextCelebration.Size = New System.Drawing.Size(270, 20)
        '
        'PanelDetailProfessional
        '
        Me.PanelDetailProfessional.Controls.Add(Me.DataGridColleague)
        Me.PanelDetailProfessional.Controls.Add(Me.ToolBarColleague)
        Me.PanelDetailProfessional.Controls.Add(Me.LabelCompany)
        Me.PanelDetailProfessional.Controls.Add(Me.TextCompany)
        Me.PanelDetailProfessional.Controls.Add(Me.ButtonSelectCompany)
        Me.PanelDetailProfessional.Controls.Add(Me.LabelJob)
        Me.PanelDetailProfessional.Controls.Add(Me.TextJob)
        Me.PanelDetailProfessional.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDetailProfessional.Name = "PanelDetailProfessional"
        Me.PanelDetailProfessional.Padding = New System.Windows.Forms.Padding(0, 60, 0, 0)
        '
        'LabelCompany
        '
        Me.LabelCompany.Location = New System.Drawing.Point(8, 9)
        Me.LabelCompany.Name = "LabelCompany"
        Me.LabelCompany.Size = New System.Drawing.Size(100, 20)
        Me.LabelCompany.Text = "Company"
        '
        'TextCompany
        '
        Me.TextCompany.Location = New System.Drawing.Point(110, 6)
        Me.TextCompany.Name = "TextCompany"
        Me.TextCompany.Size = New System.Drawing.Size(242, 20)
        '
        'ButtonSelectCompany
        '
        Me.ButtonSelectCompany.Image = Global.myCustomer.My.Resources.Resources.Companyx16
        Me.ButtonSelectCompany.Location = New System.Drawing.Point(356, 4)
        Me.ButtonSelectCompany.Name = "ButtonSelectCompany"
        Me.ButtonSelectCompany.Size = New System.Drawing.Size(24, 24)
        Me.ToolTipLanguage.SetToolTip(Me.ButtonSelectCompany, "Select company...")
        '
        'LabelJob
        '
        Me.LabelJob.Location = New System.Drawing.Point(8, 35)
        Me.LabelJob.Name = "LabelJob"
        Me.LabelJob.Size = New System.Drawing.Size(100, 20)
        Me.LabelJob.Text = "Job title"
        '
        'TextJob
        '
        Me.TextJob.Location = New System.Drawing.Point(110, 32)
        Me.TextJob.Name = "TextJob"
        Me.TextJob.Size = New System.Drawing.Size(270, 20)
        '
        'DataGridColleague
        '
        Me.DataGridColleague.AllowUserToAddRows = False
        Me.DataGridColleague.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.Lastname, Me.Phone, Me.JobTitle, Me.Email, Me.changed})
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
        'changed
        '
        Me.changed.HeaderText = "Changed"
        Me.changed.Name = "changed"
        '
        'ToolBarColleague
        '
        Me.ToolBarColleague.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolColleagueLabel, Me.ToolColleagueAdd, Me.ToolColleagueRemove, Me.ToolColleagueDisplay, Me.ToolColleaguePhone, Me.ToolColleagueSeparator1, Me.ToolColleagueExport, Me.ToolColleagueImport, Me.ToolColleagueSeparator2, Me.ToolColleagueClear, Me.ToolColleagueCount})
        Me.ToolBarColleague.Name = "ToolBarColleague"
        Me.ToolBarColleague.Size = New System.Drawing.Size(400, 25)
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
        'PanelCustom
        '
        Me.PanelCustom.Controls.Add(Me.DataGridCustom)
        Me.PanelCustom.Controls.Add(Me.ToolBarCustom)
        Me.PanelCustom.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCustom.Name = "PanelCustom"
        Me.PanelCustom.Size = New System.Drawing.Size(390, 200)
        '
        'DataGridCustom
        '
        Me.DataGridCustom.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColCustomLabel, Me.ColCustomInfo})
        Me.DataGridCustom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridCustom.Name = "DataGridCustom"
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
        Me.ColCustomInfo.Width = 180
        '
        'ToolBarCustom
        '
        Me.ToolBarCustom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCustomLabel, Me.ToolCustomClear, Me.ToolCustomExport, Me.ToolCustomImport, Me.ToolCustomSeparator1, Me.ToolCustomDefaultValue, Me.ToolCustomDefaultLabel, Me.ToolCustomCount})
        Me.ToolBarCustom.Name = "ToolBarCustom"
        Me.ToolBarCustom.Size = New System.Drawing.Size(396, 25)
        '
        'ToolCustomLabel
        '
        Me.ToolCustomLabel.Name = "ToolCustomLabel"
        Me.ToolCustomLabel.Text = "Custom information"
        '
        'ToolCustomClear
        '
        Me.ToolCustomClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolCustomClear.Name = "ToolCustomClear"
        Me.ToolCustomClear.Text = "Clear all custom information..."
        '
        'ToolCustomExport
        '
        Me.ToolCustomExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolCustomExport.Name = "ToolCustomExport"
        Me.ToolCustomExport.Text = "Export to CSV file..."
        '
        'ToolCustomImport
        '
        Me.ToolCustomImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.ToolCustomImport.Name = "ToolCustomImport"
        Me.ToolCustomImport.Text = "Import from CSV file..."
        '
        'ToolCustomSeparator1
        '
        Me.ToolCustomSeparator1.Name = "ToolCustomSeparator1"
        '
        'ToolCustomDefaultValue
        '
        Me.ToolCustomDefaultValue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolCustomDefaultValue.Image = Global.myCustomer.My.Resources.Resources.dataSelect
        Me.ToolCustomDefaultValue.Name = "ToolCustomDefaultValue"
        Me.ToolCustomDefaultValue.Text = "Default values..."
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
        'PanelNotes
        '
        Me.PanelNotes.Controls.Add(Me.TextNotes)
        Me.PanelNotes.Controls.Add(Me.ToolBarNotes)
        Me.PanelNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNotes.Name = "PanelNotes"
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
        Me.ToolBarNotes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolNotesLabel, Me.ToolNotesDate, Me.ToolNotesFile})
        Me.ToolBarNotes.Name = "ToolBarNotes"
        Me.ToolBarNotes.Size = New System.Drawing.Size(396, 25)
        '
        'ToolNotesLabel
        '
        Me.ToolNotesLabel.Name = "ToolNotesLabel"
        Me.ToolNotesLabel.Text = "Notes"
        '
        'ToolNotesDate
        '
        Me.ToolNotesDate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolNotesDate.Image = Global.myCustomer.My.Resources.Resources.dateInsert
        Me.ToolNotesDate.Name = "ToolNotesDate"
        Me.ToolNotesDate.Text = "Insert date and time"
        '
        'ToolNotesFile
        '
        Me.ToolNotesFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolNotesFile.Image = Global.myCustomer.My.Resources.Resources.DataNew
        Me.ToolNotesFile.Name = "ToolNotesFile"
        Me.ToolNotesFile.Text = "Insert text file content..."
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
        'TabLink
        '
        Me.TabLink.Controls.Add(Me.DataGridLink)
        Me.TabLink.Controls.Add(Me.ToolBarLink)
        Me.TabLink.Name = "TabLink"
        Me.TabLink.Text = "Links"
        '
        'DataGridLink
        '
        Me.DataGridLink.AllowUserToAddRows = False
        Me.DataGridLink.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LinkId, Me.LinkDate, Me.LinkType, Me.LinkCategory, Me.Link, Me.LinkParameters, Me.LinkNotes})
        Me.DataGridLink.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridLink.Name = "DataGridLink"
        Me.DataGridLink.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'LinkId
        '
        Me.LinkId.HeaderText = "Id"
        Me.LinkId.Name = "LinkId"
        Me.LinkId.Visible = False
        '
        'LinkDate
        '
        Me.LinkDate.HeaderText = "Date"
        Me.LinkDate.Name = "LinkDate"
        '
        'LinkType
        '
        Me.LinkType.HeaderText = "Type"
        Me.LinkType.Name = "LinkType"
        '
        'LinkCategory
        '
        Me.LinkCategory.HeaderText = "Category"
        Me.LinkCategory.Name = "LinkCategory"
        '
        'Link
        '
        Me.Link.HeaderText = "Link"
        Me.Link.Name = "Link"
        Me.Link.Width = 200
        '
        'LinkParameters
        '
        Me.LinkParameters.HeaderText = "Parameters"
        Me.LinkParameters.Name = "LinkParameters"
        '
        'LinkNotes
        '
        Me.LinkNotes.HeaderText = "Notes"
        Me.LinkNotes.Name = "LinkNotes"
        '
        'ToolBarLink
        '
        Me.ToolBarLink.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolLabelLink, Me.ToolLinkAdd, Me.ToolLinkChange, Me.ToolLinkDelete, Me.ToolBarLinkSeparator1, Me.ToolLinkClear, Me.ToolLinkExport, Me.ToolLinkImport, Me.ToolLinkCount})
        Me.ToolBarLink.Name = "ToolBarLink"
        Me.ToolBarLink.Size = New System.Drawing.Size(798, 25)
        '
        'ToolLabelLink
        '
        Me.ToolLabelLink.Name = "ToolLabelLink"
        Me.ToolLabelLink.Text = "Links"
        '
        'ToolLinkAdd
        '
        Me.ToolLinkAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkAdd.Image = Global.myCustomer.My.Resources.Resources.LinkAdd
        Me.ToolLinkAdd.Name = "ToolLinkAdd"
        Me.ToolLinkAdd.Text = "Add link..."
        '
        'ToolLinkChange
        '
        Me.ToolLinkChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkChange.Image = Global.myCustomer.My.Resources.Resources.LinkEdit
        Me.ToolLinkChange.Name = "ToolLinkChange"
        Me.ToolLinkChange.Text = "Change selected link..."
        '
        'ToolLinkDelete
        '
        Me.ToolLinkDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkDelete.Image = Global.myCustomer.My.Resources.Resources.LinkDelete
        Me.ToolLinkDelete.Name = "ToolLinkDelete"
        Me.ToolLinkDelete.Text = "Delete selected links..."
        '
        'ToolBarLinkSeparator1
        '
        Me.ToolBarLinkSeparator1.Name = "ToolBarLinkSeparator1"
        '
        'ToolLinkClear
        '
        Me.ToolLinkClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolLinkClear.Name = "ToolLinkClear"
        Me.ToolLinkClear.Text = "Clear all links..."
        '
        'ToolLinkExport
        '
        Me.ToolLinkExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolLinkExport.Name = "ToolLinkExport"
        Me.ToolLinkExport.Text = "Export to CSV file..."
        '
        'ToolLinkImport
        '
        Me.ToolLinkImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolLinkImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.ToolLinkImport.Name = "ToolLinkImport"
        Me.ToolLinkImport.Text = "Import from CSV file..."
        '
        'ToolLinkCount
        '
        Me.ToolLinkCount.Name = "ToolLinkCount"
        Me.ToolLinkCount.Text = "0"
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
        Me.ToolInvoiceTypeList.ToolTipText = "Contact role in the invoices"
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
        'ContactDialog
        '
        Me.ClientSize = New System.Drawing.Size(874, 560)
        Me.Controls.Add(Me.TabCustomer)
        Me.Controls.Add(Me.ToolBarName)
        Me.Controls.Add(Me.ToolBarCommand)
        Me.Controls.Add(Me.StatusInfobar)
        Me.KeyPreview = True
        Me.Name = "ContactDialog"
        Me.Text = "Contact Card"
        CType(Me.AddressContainer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailContainer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridColleague, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridCustom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridLink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabIdentity.ResumeLayout(False)
        Me.TabDetail.ResumeLayout(False)
        Me.TabCustomer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DateMariage As DateTimePicker
    Friend WithEvents DateCelebration As DateTimePicker
    Friend WithEvents CheckMariage As CheckBox
    Friend WithEvents CheckCelebration As CheckBox
    Friend WithEvents ToolTipLanguage As ToolTip
    Friend WithEvents DateDeath As DateTimePicker
    Friend WithEvents CheckDeath As CheckBox
    Friend WithEvents LabelCelebration As Label
    Friend WithEvents TextCelebration As TextBox
    Friend WithEvents DataGridHistory As DataGridView
    Friend WithEvents ToolAction As ToolStrip
    Friend WithEvents ToolLabelAction As ToolStripLabel
    Friend WithEvents ToolActionAdd As ToolStripButton
    Friend WithEvents ToolActionChange As ToolStripButton
    Friend WithEvents ToolActionDelete As ToolStripButton
    Friend WithEvents ToolSeparatorAction1 As ToolStripSeparator
    Friend WithEvents ToolActionClear As ToolStripButton
    Friend WithEvents ToolActionExport As ToolStripButton
    Friend WithEvents ToolActionImport As ToolStripButton
    Friend WithEvents ToolBarLink As ToolStrip
    Friend WithEvents ToolLabelLink As ToolStripLabel
    Friend WithEvents ToolLinkAdd As ToolStripButton
    Friend WithEvents ToolLinkChange As ToolStripButton
    Friend WithEvents ToolLinkDelete As ToolStripButton
    Friend WithEvents ToolBarLinkSeparator1 As ToolStripSeparator
    Friend WithEvents ToolLinkClear As ToolStripButton
    Friend WithEvents ToolLinkExport As ToolStripButton
    Friend WithEvents ToolLinkImport As ToolStripButton
    Friend WithEvents DataGridLink As DataGridView
    Friend WithEvents DataGridCustom As DataGridView
    Friend WithEvents ToolBarCustom As ToolStrip
    Friend WithEvents ToolCustomLabel As ToolStripLabel
    Friend WithEvents ToolCustomClear As ToolStripButton
    Friend WithEvents ToolCustomExport As ToolStripButton
    Friend WithEvents ToolCustomImport As ToolStripButton
    Friend WithEvents ToolBarName As ToolStrip
    Friend WithEvents TextFirstname As ToolStripTextBox
    Friend WithEvents TextLastname As ToolStripTextBox
    Friend WithEvents LabelDateCreate As ToolStripLabel
    Friend WithEvents LabelDateChange As ToolStripLabel
End Class
