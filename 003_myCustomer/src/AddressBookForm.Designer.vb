Partial Class AddressBookForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title2 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title3 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea4 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title4 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea5 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series5 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title5 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Global metrics", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Ranks", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Created", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Changed", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup5 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Global metrics", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup6 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Ranks", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup7 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Created", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup8 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Changed", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup9 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Global metrics", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup10 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Status", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup11 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Created", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup12 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Changed", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup13 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Global metrics", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup14 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Status", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup15 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Created", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup16 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Changed", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup17 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Global metrics", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup18 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Ranks", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup19 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Created", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup20 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Changed", System.Windows.Forms.HorizontalAlignment.Left)
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerInstant = New System.Windows.Forms.Timer(Me.components)
        Me.MenuApplication = New System.Windows.Forms.MenuStrip()
        Me.BaseMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BaseMenuItemProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BaseMenuItemImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemImportCSVorTSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemImportXml = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuImportSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BaseMenuItemImportCAM = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuImportSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BaseMenuItemImportOutlook = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemExportCSVorTSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemExportSQLite = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.BaseMenuItemSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemSearchNetwork = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BaseMenuItemZipCod = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemZipCodUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.BaseMenuItemRestaure = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemOutlookSync = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileMenuRecentFile1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuRecentFile2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuRecentFile3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuRecentFile4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuRecentFile5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuSepRecentFile = New System.Windows.Forms.ToolStripSeparator()
        Me.BaseMenuItemQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.BaseMenuItemSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.BaseMenuItemExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenuToolBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenuIconBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenuStatusBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenuCategoryContent = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenuCategoryContentList = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenuCategoryContentSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenuMetric = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenuMetricsList = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayMenuGraphOverview = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenuItemInternet = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItemInternetVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItemInternetWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItemInternetSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenuItemInternetBuy = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItemInternetSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenuItemInternetBlog = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItemInternetYouTube = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItemInternetTwitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuOpinion = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenuLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuLicenceAdvert = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuLicenseTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusApplication = New System.Windows.Forms.StatusStrip()
        Me.ButtonStatusError = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelStatusInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ButtonStatusProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.LabelStatusDir = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ButtonStatusAlert = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ButtonStatusTrace = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ButtonStatusOpenLastFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonStatusMyDocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonStatusOptionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonStatusTraceDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonStatusOptionSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ButtonStatusBrowser = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonStatusCheckRelease = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonStatusOptionsDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainContainerForm = New System.Windows.Forms.ToolStripContainer()
        Me.TopToolStripPanel = Me.MainContainerForm.TopToolStripPanel
        Me.BottomToolStripPanel = Me.MainContainerForm.BottomToolStripPanel
        Me.LeftToolStripPanel = Me.MainContainerForm.LeftToolStripPanel
        Me.RightToolStripPanel = Me.MainContainerForm.RightToolStripPanel
        Me.ContentPanel = Me.MainContainerForm.ContentPanel
        Me.ButtonListApplication = New System.Windows.Forms.ToolStrip()
        Me.ToolApplicationNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolApplicationProperties = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationOutlookSync = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolApplicationHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationAbout = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationRelease = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolApplicationQuit = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolApplicationAdvert = New System.Windows.Forms.ToolStripButton()
        Me.ToolApplicationPay = New System.Windows.Forms.ToolStripButton()
        Me.ToolBarDatabase = New System.Windows.Forms.ToolStrip()
        Me.ToolButtonContact = New System.Windows.Forms.ToolStripButton()
        Me.ToolButtonCompany = New System.Windows.Forms.ToolStripButton()
        Me.ToolButtonInvoice = New System.Windows.Forms.ToolStripButton()
        Me.ToolButtonProspect = New System.Windows.Forms.ToolStripButton()
        Me.ToolButtonProduct = New System.Windows.Forms.ToolStripButton()
        Me.ToolButtonQuit = New System.Windows.Forms.ToolStripButton()
        Me.TabDatabase = New ControlTabLess.TabLessControl()
        Me.TabPageContact = New System.Windows.Forms.TabPage()
        Me.ToolContact = New System.Windows.Forms.ToolStrip()
        Me.ToolContactSplit = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactSplitCategory = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolContactCount = New System.Windows.Forms.ToolStripLabel()
        Me.ToolContactSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactChange = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactSearch = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolContactSearchAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactSearchExtended = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactSearchTags = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactSearchSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactSearchDuplicate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactStatistic = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactDisplayWeb = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactExport = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolContactExportXml = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactExportVCard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactEmail = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolContactEmailEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactEmailEmailing = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactEmailSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactEmailCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactPhone = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolContactPhoneCampaign = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactPhoneSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactPhoneCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactInvoice = New System.Windows.Forms.ToolStripButton()
        Me.ToolContactSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactOption = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolContactOptionConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactOptionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactOptionHidePrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactOptionSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactOptionChooseCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactOptionUnselectCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactOptionSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolContactOptionSetPrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactOptionSetReminder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolContactClear = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainerContact = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerContactMetric = New System.Windows.Forms.SplitContainer()
        Me.ListContactMetric = New System.Windows.Forms.ListView()
        Me.ColumnMetricLabelContact = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnMetricValueContact = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ChartContact = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.SplitContainerContactTable = New System.Windows.Forms.SplitContainer()
        Me.ListCategoryContact = New System.Windows.Forms.ListView()
        Me.ColumnCategoryContact = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitContainerContactData = New System.Windows.Forms.SplitContainer()
        Me.DataGridContact = New System.Windows.Forms.DataGridView()
        Me.BrowserContact = New System.Windows.Forms.WebBrowser()
        Me.TabPageCompany = New System.Windows.Forms.TabPage()
        Me.ToolCompany = New System.Windows.Forms.ToolStrip()
        Me.ToolCompanySplit = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanySplitCategory = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanySeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolCompanyCount = New System.Windows.Forms.ToolStripLabel()
        Me.ToolCompanySeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanyChange = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanyDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanySeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanySeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanySearch = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolCompanySearchAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanySearchExtended = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanySearchTags = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanySearchSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanySearchDuplicates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyStatistic = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanyDisplayWeb = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanySeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanyExport = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolCompanyExportXml = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyExportVCard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanySeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyEmail = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolCompanyEmailEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyEmailEmailing = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyEmailSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyEmailCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyPhone = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolCompanyPhoneCampaign = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyPhoneSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyPhoneCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyInvoice = New System.Windows.Forms.ToolStripButton()
        Me.ToolCompanySeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyConfiguration = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolCompanyOptionConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyOptionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyOptionHidePrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyOptionSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyOptionChooseCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyOptionUnselectCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyOptionSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolCompanyOptionSetPrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyOptionSetReminder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolCompanyClear = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainerCompany = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerCompanyMetric = New System.Windows.Forms.SplitContainer()
        Me.ListCompanyMetric = New System.Windows.Forms.ListView()
        Me.ColumnMetricLabelCompany = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnMetricValueCompany = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ChartCompany = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.SplitContainerCompanyTable = New System.Windows.Forms.SplitContainer()
        Me.ListCategoryCompany = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitContainerCompanyData = New System.Windows.Forms.SplitContainer()
        Me.DataGridCompany = New System.Windows.Forms.DataGridView()
        Me.BrowserCompany = New System.Windows.Forms.WebBrowser()
        Me.TabPageInvoice = New System.Windows.Forms.TabPage()
        Me.ToolInvoice = New System.Windows.Forms.ToolStrip()
        Me.ToolInvoiceSplit = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceSplitCategory = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolInvoiceCount = New System.Windows.Forms.ToolStripLabel()
        Me.ToolInvoiceSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceChange = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceSearch = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolInvoiceSearchAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceSearchExtended = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceStatistic = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceDisplayWeb = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoicePrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolInvoiceExport = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolInvoiceExportXml = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceExcel = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolInvoiceExportExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceExcellSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceExcelConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceConfiguration = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolInvoiceOptionConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceOptionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceOptionHidePrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceOptionSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceOptionChooseCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceOptionUnselectCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceOptionSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolInvoiceOptionSetPrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceOptionSetReminder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolInvoiceClear = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainerInvoice = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerInvoiceMetric = New System.Windows.Forms.SplitContainer()
        Me.ListInvoiceMetric = New System.Windows.Forms.ListView()
        Me.ColumnMetricLabelInvoice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnMetricValueInvoice = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ChartInvoice = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.SplitContainerInvoiceTable = New System.Windows.Forms.SplitContainer()
        Me.ListCategoryInvoice = New System.Windows.Forms.ListView()
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitContainerInvoiceData = New System.Windows.Forms.SplitContainer()
        Me.DataGridInvoice = New System.Windows.Forms.DataGridView()
        Me.BrowserInvoice = New System.Windows.Forms.WebBrowser()
        Me.TabPageProspect = New System.Windows.Forms.TabPage()
        Me.ToolProspect = New System.Windows.Forms.ToolStrip()
        Me.ToolProspectSplit = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectSplitCategory = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolProspectCount = New System.Windows.Forms.ToolStripLabel()
        Me.ToolProspectSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectChange = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectSearch = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolProspectSearchAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectSearchExtended = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectDisplayWeb = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolProspectSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectOption = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolProspectOptionConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectOptionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectOptionHidePrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectOptionSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectOptionChooseCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectOptionUnselectCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectOptionSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProspectOptionSetPrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectOptionSetReminder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProspectClear = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainerProspect = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerProspectMetric = New System.Windows.Forms.SplitContainer()
        Me.ListProspectMetric = New System.Windows.Forms.ListView()
        Me.ColumnMetricLabelProspect = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnMetricValueProspect = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ChartProspect = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.SplitContainerProspectTable = New System.Windows.Forms.SplitContainer()
        Me.ListCategoryProspect = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DataGridProspect = New System.Windows.Forms.DataGridView()
        Me.BrowserProspect = New System.Windows.Forms.WebBrowser()
        Me.TabPageProduct = New System.Windows.Forms.TabPage()
        Me.ToolProduct = New System.Windows.Forms.ToolStrip()
        Me.ToolProductSplit = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductSplitCategory = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductLabel = New System.Windows.Forms.ToolStripLabel()
        Me.ToolProductCount = New System.Windows.Forms.ToolStripLabel()
        Me.ToolProductSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductChange = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductSearch = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolProductSearchAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProductSearchExtended = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProductSearchSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductSearchTags = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProductStatistic = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductDisplayWeb = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolProductExport = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolProductExportXml = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProductSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductOption = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolProductOptionConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProductOptionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductOptionHidePrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProductOptionSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductOptionChooseCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProductOptionUnselectCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolproductOptionSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolProductOptionSetPrivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProductOptionSetReminder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolProductClear = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainerProduct = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerProductMetric = New System.Windows.Forms.SplitContainer()
        Me.ListProductMetric = New System.Windows.Forms.ListView()
        Me.ColumnMetricLabelProduct = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnMetricValueProduct = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ChartProduct = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.SplitContainerProductTable = New System.Windows.Forms.SplitContainer()
        Me.ListCategoryProduct = New System.Windows.Forms.ListView()
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SplitContainerProductData = New System.Windows.Forms.SplitContainer()
        Me.DataGridProduct = New System.Windows.Forms.DataGridView()
        Me.BrowserProduct = New System.Windows.Forms.WebBrowser()
        Me.BrowserAdv = New System.Windows.Forms.WebBrowser()
        Me.MenuApplication.SuspendLayout()
        Me.StatusApplication.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.LeftToolStripPanel.SuspendLayout()
        Me.TopToolStripPanel.SuspendLayout()
        Me.MainContainerForm.SuspendLayout()
        Me.ButtonListApplication.SuspendLayout()
        Me.ToolBarDatabase.SuspendLayout()
        Me.TabDatabase.SuspendLayout()
        Me.TabPageContact.SuspendLayout()
        Me.ToolContact.SuspendLayout()
        CType(Me.SplitContainerContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerContact.Panel1.SuspendLayout()
        Me.SplitContainerContact.Panel2.SuspendLayout()
        Me.SplitContainerContact.SuspendLayout()
        CType(Me.SplitContainerContactMetric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerContactMetric.Panel1.SuspendLayout()
        Me.SplitContainerContactMetric.Panel2.SuspendLayout()
        Me.SplitContainerContactMetric.SuspendLayout()
        CType(Me.SplitContainerContactTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerContactTable.Panel1.SuspendLayout()
        Me.SplitContainerContactTable.Panel2.SuspendLayout()
        Me.SplitContainerContactTable.SuspendLayout()
        CType(Me.SplitContainerContactData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerContactData.Panel1.SuspendLayout()
        Me.SplitContainerContactData.Panel2.SuspendLayout()
        Me.SplitContainerContactData.SuspendLayout()
        CType(Me.DataGridContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageCompany.SuspendLayout()
        Me.ToolCompany.SuspendLayout()
        CType(Me.SplitContainerCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerCompany.Panel1.SuspendLayout()
        Me.SplitContainerCompany.Panel2.SuspendLayout()
        Me.SplitContainerCompany.SuspendLayout()
        CType(Me.SplitContainerCompanyMetric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerCompanyMetric.Panel1.SuspendLayout()
        Me.SplitContainerCompanyMetric.Panel2.SuspendLayout()
        Me.SplitContainerCompanyMetric.SuspendLayout()
        CType(Me.SplitContainerCompanyTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerCompanyTable.Panel1.SuspendLayout()
        Me.SplitContainerCompanyTable.Panel2.SuspendLayout()
        Me.SplitContainerCompanyTable.SuspendLayout()
        CType(Me.SplitContainerCompanyData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerCompanyData.Panel1.SuspendLayout()
        Me.SplitContainerCompanyData.Panel2.SuspendLayout()
        Me.SplitContainerCompanyData.SuspendLayout()
        CType(Me.DataGridCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageInvoice.SuspendLayout()
        Me.ToolInvoice.SuspendLayout()
        CType(Me.SplitContainerInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerInvoice.Panel1.SuspendLayout()
        Me.SplitContainerInvoice.Panel2.SuspendLayout()
        Me.SplitContainerInvoice.SuspendLayout()
        CType(Me.SplitContainerInvoiceMetric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerInvoiceMetric.Panel1.SuspendLayout()
        Me.SplitContainerInvoiceMetric.Panel2.SuspendLayout()
        Me.SplitContainerInvoiceMetric.SuspendLayout()
        CType(Me.SplitContainerInvoiceTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerInvoiceTable.Panel1.SuspendLayout()
        Me.SplitContainerInvoiceTable.Panel2.SuspendLayout()
        Me.SplitContainerInvoiceTable.SuspendLayout()
        CType(Me.SplitContainerInvoiceData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerInvoiceData.Panel1.SuspendLayout()
        Me.SplitContainerInvoiceData.Panel2.SuspendLayout()
        Me.SplitContainerInvoiceData.SuspendLayout()
        CType(Me.DataGridInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageProspect.SuspendLayout()
        Me.ToolProspect.SuspendLayout()
        CType(Me.SplitContainerProspect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerProspect.Panel1.SuspendLayout()
        Me.SplitContainerProspect.Panel2.SuspendLayout()
        Me.SplitContainerProspect.SuspendLayout()
        CType(Me.SplitContainerProspectMetric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerProspectMetric.Panel1.SuspendLayout()
        Me.SplitContainerProspectMetric.Panel2.SuspendLayout()
        Me.SplitContainerProspectMetric.SuspendLayout()
        CType(Me.SplitContainerProspectTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerProspectTable.Panel1.SuspendLayout()
        Me.SplitContainerProspectTable.Panel2.SuspendLayout()
        Me.SplitContainerProspectTable.SuspendLayout()
        CType(Me.DataGridProspect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageProduct.SuspendLayout()
        Me.ToolProduct.SuspendLayout()
        CType(Me.SplitContainerProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerProduct.Panel1.SuspendLayout()
        Me.SplitContainerProduct.Panel2.SuspendLayout()
        Me.SplitContainerProduct.SuspendLayout()
        CType(Me.SplitContainerProductMetric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerProductMetric.Panel1.SuspendLayout()
        Me.SplitContainerProductMetric.Panel2.SuspendLayout()
        Me.SplitContainerProductMetric.SuspendLayout()
        CType(Me.SplitContainerProductTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerProductTable.Panel1.SuspendLayout()
        Me.SplitContainerProductTable.Panel2.SuspendLayout()
        Me.SplitContainerProductTable.SuspendLayout()
        CType(Me.SplitContainerProductData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerProductData.Panel1.SuspendLayout()
        Me.SplitContainerProductData.Panel2.SuspendLayout()
        Me.SplitContainerProductData.SuspendLayout()
        CType(Me.DataGridProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TimerInstant
        '
        Me.TimerInstant.Interval = 60000
        '
        'MenuApplication
        '
        Me.MenuApplication.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BaseMenu, Me.DisplayMenu, Me.HelpMenu})
        Me.MenuApplication.Name = "MenuApplication"
        '
        'BaseMenu
        '
        Me.BaseMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BaseMenuItemNew, Me.BaseMenuItemOpen, Me.BaseMenuItemClose, Me.BaseMenuItemSeparator1, Me.BaseMenuItemProperties, Me.BaseMenuItemDelete, Me.BaseMenuItemSeparator2, Me.BaseMenuItemImport, Me.BaseMenuItemExport, Me.BaseMenuItemSeparator3, Me.BaseMenuItemSearch, Me.BaseMenuItemSearchNetwork, Me.BaseMenuItemSeparator4, Me.BaseMenuItemZipCod, Me.BaseMenuItemZipCodUpdate, Me.BaseMenuItemSeparator5, Me.BaseMenuItemRestaure, Me.BaseMenuItemOutlookSync, Me.BaseMenuItemSeparator6, Me.FileMenuRecentFile1, Me.FileMenuRecentFile2, Me.FileMenuRecentFile3, Me.FileMenuRecentFile4, Me.FileMenuRecentFile5, Me.FileMenuSepRecentFile, Me.BaseMenuItemQuit, Me.BaseMenuItemSeparator7, Me.BaseMenuItemExit})
        Me.BaseMenu.Name = "BaseMenu"
        Me.BaseMenu.Text = "&File"
        '
        'BaseMenuItemNew
        '
        Me.BaseMenuItemNew.Image = Global.myCustomer.My.Resources.Resources.databaseAdd
        Me.BaseMenuItemNew.Name = "BaseMenuItemNew"
        Me.BaseMenuItemNew.Text = "&New address book..."
        '
        'BaseMenuItemOpen
        '
        Me.BaseMenuItemOpen.Image = Global.myCustomer.My.Resources.Resources.folder
        Me.BaseMenuItemOpen.Name = "BaseMenuItemOpen"
        Me.BaseMenuItemOpen.Text = "&Open address book..."
        '
        'BaseMenuItemClose
        '
        Me.BaseMenuItemClose.Image = Global.myCustomer.My.Resources.Resources.Cancel
        Me.BaseMenuItemClose.Name = "BaseMenuItemClose"
        Me.BaseMenuItemClose.Text = "&Close address book"
        '
        'BaseMenuItemSeparator1
        '
        Me.BaseMenuItemSeparator1.Name = "BaseMenuItemSeparator1"
        '
        'BaseMenuItemProperties
        '
        Me.BaseMenuItemProperties.Image = Global.myCustomer.My.Resources.Resources.databaseInfo
        Me.BaseMenuItemProperties.Name = "BaseMenuItemProperties"
        Me.BaseMenuItemProperties.Text = "&Properties..."
        '
        'BaseMenuItemDelete
        '
        Me.BaseMenuItemDelete.Image = Global.myCustomer.My.Resources.Resources.databaseDel
        Me.BaseMenuItemDelete.Name = "BaseMenuItemDelete"
        Me.BaseMenuItemDelete.Text = "&Delete address book..."
        '
        'BaseMenuItemSeparator2
        '
        Me.BaseMenuItemSeparator2.Name = "BaseMenuItemSeparator2"
        '
        'BaseMenuItemImport
        '
        Me.BaseMenuItemImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BaseMenuItemImportCSVorTSV, Me.BaseMenuItemImportXml, Me.BaseMenuImportSeparator1, Me.BaseMenuItemImportCAM, Me.BaseMenuImportSeparator2, Me.BaseMenuItemImportOutlook})
        Me.BaseMenuItemImport.Image = Global.myCustomer.My.Resources.Resources.dataImport
        Me.BaseMenuItemImport.Name = "BaseMenuItemImport"
        Me.BaseMenuItemImport.Text = "&Import"
        '
        'BaseMenuItemImportCSVorTSV
        '
        Me.BaseMenuItemImportCSVorTSV.Name = "BaseMenuItemImportCSVorTSV"
        Me.BaseMenuItemImportCSVorTSV.Text = "CSV or TSV file..."
        '
        'BaseMenuItemImportXml
        '
        Me.BaseMenuItemImportXml.Name = "BaseMenuItemImportXml"
        Me.BaseMenuItemImportXml.Text = "XML file..."
        '
        'BaseMenuImportSeparator1
        '
        Me.BaseMenuImportSeparator1.Name = "BaseMenuImportSeparator1"
        '
        'BaseMenuItemImportCAM
        '
        Me.BaseMenuItemImportCAM.Name = "BaseMenuItemImportCAM"
        Me.BaseMenuItemImportCAM.Text = "Previous release (CAM)..."
        '
        'BaseMenuImportSeparator2
        '
        Me.BaseMenuImportSeparator2.Name = "BaseMenuImportSeparator2"
        '
        'BaseMenuItemImportOutlook
        '
        Me.BaseMenuItemImportOutlook.Image = Global.myCustomer.My.Resources.Resources.SyncImport
        Me.BaseMenuItemImportOutlook.Name = "BaseMenuItemImportOutlook"
        Me.BaseMenuItemImportOutlook.Text = "Outlook contacts..."
        '
        'BaseMenuItemExport
        '
        Me.BaseMenuItemExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BaseMenuItemExportCSVorTSV, Me.BaseMenuItemExportSQLite})
        Me.BaseMenuItemExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.BaseMenuItemExport.Name = "BaseMenuItemExport"
        Me.BaseMenuItemExport.Text = "&Export"
        '
        'BaseMenuItemExportCSVorTSV
        '
        Me.BaseMenuItemExportCSVorTSV.Name = "BaseMenuItemExportCSVorTSV"
        Me.BaseMenuItemExportCSVorTSV.Text = "CSV or TSV file..."
        '
        'BaseMenuItemExportSQLite
        '
        Me.BaseMenuItemExportSQLite.Name = "BaseMenuItemExportSQLite"
        Me.BaseMenuItemExportSQLite.Text = "SQLite database..."
        '
        'BaseMenuItemSeparator3
        '
        Me.BaseMenuItemSeparator3.Name = "BaseMenuItemSeparator3"
        '
        'BaseMenuItemSearch
        '
        Me.BaseMenuItemSearch.Image = Global.myCustomer.My.Resources.Resources.Search
        Me.BaseMenuItemSearch.Name = "BaseMenuItemSearch"
        Me.BaseMenuItemSearch.Text = "&Search..."
        '
        'BaseMenuItemSearchNetwork
        '
        Me.BaseMenuItemSearchNetwork.Image = Global.myCustomer.My.Resources.Resources.Network1_x16
        Me.BaseMenuItemSearchNetwork.Name = "BaseMenuItemSearchNetwork"
        Me.BaseMenuItemSearchNetwork.Text = "Search the &network..."
        '
        'BaseMenuItemSeparator4
        '
        Me.BaseMenuItemSeparator4.Name = "BaseMenuItemSeparator4"
        '
        'BaseMenuItemZipCod
        '
        Me.BaseMenuItemZipCod.Image = Global.myCustomer.My.Resources.Resources.Nationality
        Me.BaseMenuItemZipCod.Name = "BaseMenuItemZipCod"
        Me.BaseMenuItemZipCod.Text = "Postal &codes..."
        '
        'BaseMenuItemZipCodUpdate
        '
        Me.BaseMenuItemZipCodUpdate.Name = "BaseMenuItemZipCodUpdate"
        Me.BaseMenuItemZipCodUpdate.Text = "&Update postal codes from the contacts"
        '
        'BaseMenuItemSeparator5
        '
        Me.BaseMenuItemSeparator5.Name = "BaseMenuItemSeparator5"
        '
        'BaseMenuItemRestaure
        '
        Me.BaseMenuItemRestaure.Image = Global.myCustomer.My.Resources.Resources.refresh_blue
        Me.BaseMenuItemRestaure.Name = "BaseMenuItemRestaure"
        Me.BaseMenuItemRestaure.Text = "&Restore a backup..."
        '
        'BaseMenuItemOutlookSync
        '
        Me.BaseMenuItemOutlookSync.Image = Global.myCustomer.My.Resources.Resources.Synchro
        Me.BaseMenuItemOutlookSync.Name = "BaseMenuItemOutlookSync"
        Me.BaseMenuItemOutlookSync.Text = "Outlook s&ynchronization..."
        '
        'BaseMenuItemSeparator6
        '
        Me.BaseMenuItemSeparator6.Name = "BaseMenuItemSeparator6"
        '
        'FileMenuRecentFile1
        '
        Me.FileMenuRecentFile1.Name = "FileMenuRecentFile1"
        Me.FileMenuRecentFile1.Text = "Recent file 1"
        Me.FileMenuRecentFile1.Visible = False
        '
        'FileMenuRecentFile2
        '
        Me.FileMenuRecentFile2.Name = "FileMenuRecentFile2"
        Me.FileMenuRecentFile2.Text = "Recent file 2"
        Me.FileMenuRecentFile2.Visible = False
        '
        'FileMenuRecentFile3
        '
        Me.FileMenuRecentFile3.Name = "FileMenuRecentFile3"
        Me.FileMenuRecentFile3.Text = "Recent file 3"
        Me.FileMenuRecentFile3.Visible = False
        '
        'FileMenuRecentFile4
        '
        Me.FileMenuRecentFile4.Name = "FileMenuRecentFile4"
        Me.FileMenuRecentFile4.Text = "Recent file 4"
        Me.FileMenuRecentFile4.Visible = False
        '
        'FileMenuRecentFile5
        '
        Me.FileMenuRecentFile5.Name = "FileMenuRecentFile5"
        Me.FileMenuRecentFile5.Text = "Recent file 5"
        Me.FileMenuRecentFile5.Visible = False
        '
        'FileMenuSepRecentFile
        '
        Me.FileMenuSepRecentFile.Name = "FileMenuSepRecentFile"
        Me.FileMenuSepRecentFile.Visible = False
        '
        'BaseMenuItemQuit
        '
        Me.BaseMenuItemQuit.Name = "BaseMenuItemQuit"
        Me.BaseMenuItemQuit.Text = "Close the &window"
        '
        'BaseMenuItemSeparator7
        '
        Me.BaseMenuItemSeparator7.Name = "BaseMenuItemSeparator7"
        '
        'BaseMenuItemExit
        '
        Me.BaseMenuItemExit.Image = Global.myCustomer.My.Resources.Resources.TurnOff
        Me.BaseMenuItemExit.Name = "BaseMenuItemExit"
        Me.BaseMenuItemExit.Text = "E&xit"
        '
        'DisplayMenu
        '
        Me.DisplayMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayMenuToolBar, Me.DisplayMenuCategoryContent, Me.DisplayMenuMetric})
        Me.DisplayMenu.Name = "DisplayMenu"
        Me.DisplayMenu.Text = "&View"
        '
        'DisplayMenuToolBar
        '
        Me.DisplayMenuToolBar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayMenuIconBar, Me.DisplayMenuStatusBar})
        Me.DisplayMenuToolBar.Image = Global.myCustomer.My.Resources.Resources.ToolBar
        Me.DisplayMenuToolBar.Name = "DisplayMenuToolBar"
        Me.DisplayMenuToolBar.Text = "&Bars"
        '
        'DisplayMenuIconBar
        '
        Me.DisplayMenuIconBar.Checked = True
        Me.DisplayMenuIconBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayMenuIconBar.Name = "DisplayMenuIconBar"
        Me.DisplayMenuIconBar.Text = "&Icon bar"
        '
        'DisplayMenuStatusBar
        '
        Me.DisplayMenuStatusBar.Checked = True
        Me.DisplayMenuStatusBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayMenuStatusBar.Name = "DisplayMenuStatusBar"
        Me.DisplayMenuStatusBar.Text = "&Status bar"
        '
        'DisplayMenuCategoryContent
        '
        Me.DisplayMenuCategoryContent.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayMenuCategoryContentList, Me.DisplayMenuCategoryContentSelection})
        Me.DisplayMenuCategoryContent.Image = Global.myCustomer.My.Resources.Resources.LayoutContent
        Me.DisplayMenuCategoryContent.Name = "DisplayMenuCategoryContent"
        Me.DisplayMenuCategoryContent.Text = "&Categories and content"
        '
        'DisplayMenuCategoryContentList
        '
        Me.DisplayMenuCategoryContentList.Checked = True
        Me.DisplayMenuCategoryContentList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayMenuCategoryContentList.Name = "DisplayMenuCategoryContentList"
        Me.DisplayMenuCategoryContentList.Text = "Category &list"
        '
        'DisplayMenuCategoryContentSelection
        '
        Me.DisplayMenuCategoryContentSelection.Checked = True
        Me.DisplayMenuCategoryContentSelection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayMenuCategoryContentSelection.Name = "DisplayMenuCategoryContentSelection"
        Me.DisplayMenuCategoryContentSelection.Text = "Selection &content"
        '
        'DisplayMenuMetric
        '
        Me.DisplayMenuMetric.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayMenuMetricsList, Me.DisplayMenuGraphOverview})
        Me.DisplayMenuMetric.Image = Global.myCustomer.My.Resources.Resources.Statisticx16
        Me.DisplayMenuMetric.Name = "DisplayMenuMetric"
        Me.DisplayMenuMetric.Text = "&Metrics"
        '
        'DisplayMenuMetricsList
        '
        Me.DisplayMenuMetricsList.Checked = True
        Me.DisplayMenuMetricsList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayMenuMetricsList.Name = "DisplayMenuMetricsList"
        Me.DisplayMenuMetricsList.Text = "Metrics &list"
        '
        'DisplayMenuGraphOverview
        '
        Me.DisplayMenuGraphOverview.Checked = True
        Me.DisplayMenuGraphOverview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DisplayMenuGraphOverview.Name = "DisplayMenuGraphOverview"
        Me.DisplayMenuGraphOverview.Text = "&Graph overview"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpMenuManual, Me.HelpMenuAbout, Me.HelpMenuSeparator1, Me.HelpMenuItemInternet, Me.HelpMenuOpinion, Me.HelpMenuSeparator2, Me.HelpMenuLicense, Me.HelpMenuLicenceAdvert, Me.HelpMenuLicenseTest})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Text = "&Help"
        '
        'HelpMenuManual
        '
        Me.HelpMenuManual.Image = Global.myCustomer.My.Resources.Resources.Help
        Me.HelpMenuManual.Name = "HelpMenuManual"
        Me.HelpMenuManual.Text = "&Manual..."
        '
        'HelpMenuAbout
        '
        Me.HelpMenuAbout.Image = Global.myCustomer.My.Resources.Resources.IcoInfo
        Me.HelpMenuAbout.Name = "HelpMenuAbout"
        Me.HelpMenuAbout.Text = "&About..."
        '
        'HelpMenuSeparator1
        '
        Me.HelpMenuSeparator1.Name = "HelpMenuSeparator1"
        '
        'HelpMenuItemInternet
        '
        Me.HelpMenuItemInternet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpMenuItemInternetVersion, Me.HelpMenuItemInternetWeb, Me.HelpMenuItemInternetSeparator1, Me.HelpMenuItemInternetBuy, Me.HelpMenuItemInternetSeparator2, Me.HelpMenuItemInternetBlog, Me.HelpMenuItemInternetYouTube, Me.HelpMenuItemInternetTwitter})
        Me.HelpMenuItemInternet.Image = Global.myCustomer.My.Resources.Resources.Network1_x16
        Me.HelpMenuItemInternet.Name = "HelpMenuItemInternet"
        Me.HelpMenuItemInternet.Text = "&Internet"
        '
        'HelpMenuItemInternetVersion
        '
        Me.HelpMenuItemInternetVersion.Image = Global.myCustomer.My.Resources.Resources.Download
        Me.HelpMenuItemInternetVersion.Name = "HelpMenuItemInternetVersion"
        Me.HelpMenuItemInternetVersion.Text = "Check for a new &version..."
        '
        'HelpMenuItemInternetWeb
        '
        Me.HelpMenuItemInternetWeb.Image = Global.myCustomer.My.Resources.Resources.pageWeb
        Me.HelpMenuItemInternetWeb.Name = "HelpMenuItemInternetWeb"
        Me.HelpMenuItemInternetWeb.Text = "&Web site..."
        '
        'HelpMenuItemInternetSeparator1
        '
        Me.HelpMenuItemInternetSeparator1.Name = "HelpMenuItemInternetSeparator1"
        '
        'HelpMenuItemInternetBuy
        '
        Me.HelpMenuItemInternetBuy.Image = Global.myCustomer.My.Resources.Resources.Paypalx16
        Me.HelpMenuItemInternetBuy.Name = "HelpMenuItemInternetBuy"
        Me.HelpMenuItemInternetBuy.Text = "&Buy a licence..."
        '
        'HelpMenuItemInternetSeparator2
        '
        Me.HelpMenuItemInternetSeparator2.Name = "HelpMenuItemInternetSeparator2"
        '
        'HelpMenuItemInternetBlog
        '
        Me.HelpMenuItemInternetBlog.Image = Global.myCustomer.My.Resources.Resources.Blogger
        Me.HelpMenuItemInternetBlog.Name = "HelpMenuItemInternetBlog"
        Me.HelpMenuItemInternetBlog.Text = "B&log..."
        '
        'HelpMenuItemInternetYouTube
        '
        Me.HelpMenuItemInternetYouTube.Image = Global.myCustomer.My.Resources.Resources.Youtube
        Me.HelpMenuItemInternetYouTube.Name = "HelpMenuItemInternetYouTube"
        Me.HelpMenuItemInternetYouTube.Text = "&YouTube..."
        '
        'HelpMenuItemInternetTwitter
        '
        Me.HelpMenuItemInternetTwitter.Image = Global.myCustomer.My.Resources.Resources.Twitter
        Me.HelpMenuItemInternetTwitter.Name = "HelpMenuItemInternetTwitter"
        Me.HelpMenuItemInternetTwitter.Text = "&Twitter..."
        '
        'HelpMenuOpinion
        '
        Me.HelpMenuOpinion.Image = Global.myCustomer.My.Resources.Resources.eMail
        Me.HelpMenuOpinion.Name = "HelpMenuOpinion"
        Me.HelpMenuOpinion.Text = "Give your &opinion..."
        '
        'HelpMenuSeparator2
        '
        Me.HelpMenuSeparator2.Name = "HelpMenuSeparator2"
        '
        'HelpMenuLicense
        '
        Me.HelpMenuLicense.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.HelpMenuLicense.Name = "HelpMenuLicense"
        Me.HelpMenuLicense.Text = "&Licence..."
        '
        'HelpMenuLicenceAdvert
        '
        Me.HelpMenuLicenceAdvert.Image = Global.myCustomer.My.Resources.Resources.AdvertDelete
        Me.HelpMenuLicenceAdvert.Name = "HelpMenuLicenceAdvert"
        Me.HelpMenuLicenceAdvert.Text = "Licence with &advertising..."
        '
        'HelpMenuLicenseTest
        '
        Me.HelpMenuLicenseTest.Name = "HelpMenuLicenseTest"
        Me.HelpMenuLicenseTest.Text = "&Test an edition..."
        '
        'StatusApplication
        '
        Me.StatusApplication.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonStatusError, Me.LabelStatusInfo, Me.ButtonStatusProgress, Me.LabelStatusDir, Me.ButtonStatusAlert, Me.ButtonStatusTrace})
        Me.StatusApplication.Name = "StatusApplication"
        '
        'ButtonStatusError
        '
        Me.ButtonStatusError.Enabled = False
        Me.ButtonStatusError.Image = Global.myCustomer.My.Resources.Resources.markerRed
        Me.ButtonStatusError.Name = "ButtonStatusError"
        Me.ButtonStatusError.Text = "Errors"
        '
        'LabelStatusInfo
        '
        Me.LabelStatusInfo.Name = "LabelStatusInfo"
        Me.LabelStatusInfo.Spring = True
        Me.LabelStatusInfo.Text = "Ready"
        Me.LabelStatusInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonStatusProgress
        '
        Me.ButtonStatusProgress.Name = "ButtonStatusProgress"
        '
        'LabelStatusDir
        '
        Me.LabelStatusDir.Name = "LabelStatusDir"
        Me.LabelStatusDir.Text = "Folder"
        '
        'ButtonStatusAlert
        '
        Me.ButtonStatusAlert.Image = Global.myCustomer.My.Resources.Resources.Hint
        Me.ButtonStatusAlert.Name = "ButtonStatusAlert"
        Me.ButtonStatusAlert.Text = "Alert"
        '
        'ButtonStatusTrace
        '
        Me.ButtonStatusTrace.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonStatusOpenLastFile, Me.ButtonStatusMyDocuments, Me.ButtonStatusOptionSeparator1, Me.ButtonStatusTraceDisplay, Me.ButtonStatusOptionSeparator2, Me.ButtonStatusBrowser, Me.ButtonStatusCheckRelease, Me.ButtonStatusOptionsDisplay})
        Me.ButtonStatusTrace.Image = Global.myCustomer.My.Resources.Resources.Wrench
        Me.ButtonStatusTrace.Name = "ButtonStatusTrace"
        Me.ButtonStatusTrace.Text = "Options"
        '
        'ButtonStatusOpenLastFile
        '
        Me.ButtonStatusOpenLastFile.Checked = True
        Me.ButtonStatusOpenLastFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ButtonStatusOpenLastFile.Name = "ButtonStatusOpenLastFile"
        Me.ButtonStatusOpenLastFile.Text = "Open the last address book at start"
        '
        'ButtonStatusMyDocuments
        '
        Me.ButtonStatusMyDocuments.Checked = True
        Me.ButtonStatusMyDocuments.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ButtonStatusMyDocuments.Name = "ButtonStatusMyDocuments"
        Me.ButtonStatusMyDocuments.Text = "Use the My Documents folder"
        '
        'ButtonStatusOptionSeparator1
        '
        Me.ButtonStatusOptionSeparator1.Name = "ButtonStatusOptionSeparator1"
        '
        'ButtonStatusTraceDisplay
        '
        Me.ButtonStatusTraceDisplay.Image = Global.myCustomer.My.Resources.Resources.List
        Me.ButtonStatusTraceDisplay.Name = "ButtonStatusTraceDisplay"
        Me.ButtonStatusTraceDisplay.Text = "Display the trace..."
        '
        'ButtonStatusOptionSeparator2
        '
        Me.ButtonStatusOptionSeparator2.Name = "ButtonStatusOptionSeparator2"
        '
        'ButtonStatusBrowser
        '
        Me.ButtonStatusBrowser.Name = "ButtonStatusBrowser"
        Me.ButtonStatusBrowser.Text = "Use the default browser"
        '
        'ButtonStatusCheckRelease
        '
        Me.ButtonStatusCheckRelease.Checked = True
        Me.ButtonStatusCheckRelease.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ButtonStatusCheckRelease.Name = "ButtonStatusCheckRelease"
        Me.ButtonStatusCheckRelease.Text = "Check for a new release at start"
        '
        'ButtonStatusOptionsDisplay
        '
        Me.ButtonStatusOptionsDisplay.Image = Global.myCustomer.My.Resources.Resources.Option3
        Me.ButtonStatusOptionsDisplay.Name = "ButtonStatusOptionsDisplay"
        Me.ButtonStatusOptionsDisplay.Text = "Options..."
        '
        'MainContainerForm
        '
        '
        'MainContainerForm.BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        '
        'MainContainerForm.ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.TabDatabase)
        Me.ContentPanel.Controls.Add(Me.BrowserAdv)
        Me.ContentPanel.Name = "ContentPanel"
        Me.MainContainerForm.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'MainContainerForm.LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Controls.Add(Me.ToolBarDatabase)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.MainContainerForm.Name = "MainContainerForm"
        '
        'MainContainerForm.RightToolStripPanel
        '
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        '
        'MainContainerForm.TopToolStripPanel
        '
        Me.TopToolStripPanel.Controls.Add(Me.ButtonListApplication)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        '
        'ButtonListApplication
        '
        Me.ButtonListApplication.Dock = System.Windows.Forms.DockStyle.None
        Me.ButtonListApplication.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolApplicationNew, Me.ToolApplicationOpen, Me.ToolApplicationClose, Me.ToolApplicationSeparator1, Me.ToolApplicationProperties, Me.ToolApplicationOutlookSync, Me.ToolApplicationSeparator2, Me.ToolApplicationHelp, Me.ToolApplicationAbout, Me.ToolApplicationRelease, Me.ToolApplicationSeparator3, Me.ToolApplicationQuit, Me.ToolApplicationExit, Me.ToolApplicationSeparator4, Me.ToolApplicationAdvert, Me.ToolApplicationPay})
        Me.ButtonListApplication.Location = New System.Drawing.Point(3, 0)
        Me.ButtonListApplication.Name = "ButtonListApplication"
        '
        'ToolApplicationNew
        '
        Me.ToolApplicationNew.Image = Global.myCustomer.My.Resources.Resources.databaseAdd
        Me.ToolApplicationNew.Name = "ToolApplicationNew"
        Me.ToolApplicationNew.Text = "New"
        '
        'ToolApplicationOpen
        '
        Me.ToolApplicationOpen.Image = Global.myCustomer.My.Resources.Resources.folder
        Me.ToolApplicationOpen.Name = "ToolApplicationOpen"
        Me.ToolApplicationOpen.Text = "Open"
        '
        'ToolApplicationClose
        '
        Me.ToolApplicationClose.Image = Global.myCustomer.My.Resources.Resources.Cancel
        Me.ToolApplicationClose.Name = "ToolApplicationClose"
        Me.ToolApplicationClose.Text = "Close"
        '
        'ToolApplicationSeparator1
        '
        Me.ToolApplicationSeparator1.Name = "ToolApplicationSeparator1"
        '
        'ToolApplicationProperties
        '
        Me.ToolApplicationProperties.Image = Global.myCustomer.My.Resources.Resources.databaseInfo
        Me.ToolApplicationProperties.Name = "ToolApplicationProperties"
        Me.ToolApplicationProperties.Text = "Properties"
        '
        'ToolApplicationOutlookSync
        '
        Me.ToolApplicationOutlookSync.Image = Global.myCustomer.My.Resources.Resources.Synchro
        Me.ToolApplicationOutlookSync.Name = "ToolApplicationOutlookSync"
        Me.ToolApplicationOutlookSync.Text = "Outlook"
        Me.ToolApplicationOutlookSync.Visible = False
        '
        'ToolApplicationSeparator2
        '
        Me.ToolApplicationSeparator2.Name = "ToolApplicationSeparator2"
        '
        'ToolApplicationHelp
        '
        Me.ToolApplicationHelp.Image = Global.myCustomer.My.Resources.Resources.Help
        Me.ToolApplicationHelp.Name = "ToolApplicationHelp"
        Me.ToolApplicationHelp.Text = "Help"
        '
        'ToolApplicationAbout
        '
        Me.ToolApplicationAbout.Image = Global.myCustomer.My.Resources.Resources.IcoInfo
        Me.ToolApplicationAbout.Name = "ToolApplicationAbout"
        Me.ToolApplicationAbout.Text = "About"
        '
        'ToolApplicationRelease
        '
        Me.ToolApplicationRelease.Image = Global.myCustomer.My.Resources.Resources.Download
        Me.ToolApplicationRelease.Name = "ToolApplicationRelease"
        Me.ToolApplicationRelease.Text = "New release"
        '
        'ToolApplicationSeparator3
        '
        Me.ToolApplicationSeparator3.Name = "ToolApplicationSeparator3"
        '
        'ToolApplicationQuit
        '
        Me.ToolApplicationQuit.Image = Global.myCustomer.My.Resources.Resources.switch
        Me.ToolApplicationQuit.Name = "ToolApplicationQuit"
        Me.ToolApplicationQuit.Text = "Close window"
        '
        'ToolApplicationExit
        '
        Me.ToolApplicationExit.Image = Global.myCustomer.My.Resources.Resources.TurnOff
        Me.ToolApplicationExit.Name = "ToolApplicationExit"
        Me.ToolApplicationExit.Text = "Exit"
        '
        'ToolApplicationSeparator4
        '
        Me.ToolApplicationSeparator4.Name = "ToolApplicationSeparator4"
        '
        'ToolApplicationAdvert
        '
        Me.ToolApplicationAdvert.Image = Global.myCustomer.My.Resources.Resources.AdvertDelete
        Me.ToolApplicationAdvert.Name = "ToolApplicationAdvert"
        Me.ToolApplicationAdvert.Text = "No advertising"
        '
        'ToolApplicationPay
        '
        Me.ToolApplicationPay.Image = Global.myCustomer.My.Resources.Resources.Paypalx16
        Me.ToolApplicationPay.Name = "ToolApplicationPay"
        Me.ToolApplicationPay.Text = "Buy"
        '
        'ToolBarDatabase
        '
        Me.ToolBarDatabase.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBarDatabase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolButtonContact, Me.ToolButtonCompany, Me.ToolButtonInvoice, Me.ToolButtonProspect, Me.ToolButtonProduct, Me.ToolButtonQuit})
        Me.ToolBarDatabase.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolBarDatabase.Location = New System.Drawing.Point(0, 3)
        Me.ToolBarDatabase.Name = "ToolBarDatabase"
        '
        'ToolButtonContact
        '
        Me.ToolButtonContact.Image = Global.myCustomer.My.Resources.Resources.Contacts
        Me.ToolButtonContact.Name = "ToolButtonContact"
        Me.ToolButtonContact.Text = "Contacts"
        '
        'ToolButtonCompany
        '
        Me.ToolButtonCompany.Image = Global.myCustomer.My.Resources.Resources.Company
        Me.ToolButtonCompany.Name = "ToolButtonCompany"
        Me.ToolButtonCompany.Text = "Companies"
        '
        'ToolButtonInvoice
        '
        Me.ToolButtonInvoice.Image = Global.myCustomer.My.Resources.Resources.Shopping
        Me.ToolButtonInvoice.Name = "ToolButtonInvoice"
        Me.ToolButtonInvoice.Text = "Invoices"
        '
        'ToolButtonProspect
        '
        Me.ToolButtonProspect.Image = Global.myCustomer.My.Resources.Resources.Boss
        Me.ToolButtonProspect.Name = "ToolButtonProspect"
        Me.ToolButtonProspect.Text = "Prospects"
        '
        'ToolButtonProduct
        '
        Me.ToolButtonProduct.Image = Global.myCustomer.My.Resources.Resources.ServiceProduct
        Me.ToolButtonProduct.Name = "ToolButtonProduct"
        Me.ToolButtonProduct.Text = "Products"
        '
        'ToolButtonQuit
        '
        Me.ToolButtonQuit.Image = Global.myCustomer.My.Resources.Resources.switch
        Me.ToolButtonQuit.Name = "ToolButtonQuit"
        Me.ToolButtonQuit.Text = "Close"
        '
        'TabDatabase
        '
        Me.TabDatabase.Controls.Add(Me.TabPageContact)
        Me.TabDatabase.Controls.Add(Me.TabPageCompany)
        Me.TabDatabase.Controls.Add(Me.TabPageInvoice)
        Me.TabDatabase.Controls.Add(Me.TabPageProspect)
        Me.TabDatabase.Controls.Add(Me.TabPageProduct)
        Me.TabDatabase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabDatabase.Name = "TabDatabase"
        '
        'TabPageContact
        '
        Me.TabPageContact.Controls.Add(Me.SplitContainerContact)
        Me.TabPageContact.Controls.Add(Me.ToolContact)
        Me.TabPageContact.Name = "TabPageContact"
        Me.TabPageContact.Text = "Contacts"
        '
        'ToolContact
        '
        Me.ToolContact.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolContactSplit, Me.ToolContactSplitCategory, Me.ToolContactSeparator6, Me.ToolContactLabel, Me.ToolContactCount, Me.ToolContactSeparator7, Me.ToolContactAdd, Me.ToolContactChange, Me.ToolContactDuplicate, Me.ToolContactSeparator1, Me.ToolContactDelete, Me.ToolContactSeparator2, Me.ToolContactSearch, Me.ToolContactStatistic, Me.ToolContactDisplayWeb, Me.ToolContactSeparator3, Me.ToolContactPrint, Me.ToolContactExport, Me.ToolContactSeparator4, Me.ToolContactEmail, Me.ToolContactPhone, Me.ToolContactInvoice, Me.ToolContactSeparator5, Me.ToolContactOption, Me.ToolContactClear})
        Me.ToolContact.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolContact.Name = "ToolContact"
        '
        'ToolContactSplit
        '
        Me.ToolContactSplit.Image = Global.myCustomer.My.Resources.Resources.SplitLeft
        Me.ToolContactSplit.Name = "ToolContactSplit"
        Me.ToolContactSplit.Text = "Metrics"
        '
        'ToolContactSplitCategory
        '
        Me.ToolContactSplitCategory.Image = Global.myCustomer.My.Resources.Resources.SplitCategoryOff
        Me.ToolContactSplitCategory.Name = "ToolContactSplitCategory"
        Me.ToolContactSplitCategory.Text = "Categories"
        '
        'ToolContactSeparator6
        '
        Me.ToolContactSeparator6.Name = "ToolContactSeparator6"
        '
        'ToolContactLabel
        '
        Me.ToolContactLabel.Name = "ToolContactLabel"
        Me.ToolContactLabel.Text = "Contacts"
        '
        'ToolContactCount
        '
        Me.ToolContactCount.Name = "ToolContactCount"
        Me.ToolContactCount.Text = "0"
        '
        'ToolContactSeparator7
        '
        Me.ToolContactSeparator7.Name = "ToolContactSeparator7"
        '
        'ToolContactAdd
        '
        Me.ToolContactAdd.Image = Global.myCustomer.My.Resources.Resources.UserAdd
        Me.ToolContactAdd.Name = "ToolContactAdd"
        Me.ToolContactAdd.Text = "Add"
        '
        'ToolContactChange
        '
        Me.ToolContactChange.Image = Global.myCustomer.My.Resources.Resources.ItemEdit
        Me.ToolContactChange.Name = "ToolContactChange"
        Me.ToolContactChange.Text = "Change"
        '
        'ToolContactDuplicate
        '
        Me.ToolContactDuplicate.Image = Global.myCustomer.My.Resources.Resources.Duplicate
        Me.ToolContactDuplicate.Name = "ToolContactDuplicate"
        Me.ToolContactDuplicate.Text = "Duplicate"
        '
        'ToolContactSeparator1
        '
        Me.ToolContactSeparator1.Name = "ToolContactSeparator1"
        '
        'ToolContactDelete
        '
        Me.ToolContactDelete.Image = Global.myCustomer.My.Resources.Resources.UserDelete
        Me.ToolContactDelete.Name = "ToolContactDelete"
        Me.ToolContactDelete.Text = "Delete"
        Me.ToolContactDelete.ToolTipText = "Delete the selected records"
        '
        'ToolContactSeparator2
        '
        Me.ToolContactSeparator2.Name = "ToolContactSeparator2"
        '
        'ToolContactSearch
        '
        Me.ToolContactSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolContactSearchAdvanced, Me.ToolContactSearchExtended, Me.ToolContactSearchTags, Me.ToolContactSearchSeparator1, Me.ToolContactSearchDuplicate})
        Me.ToolContactSearch.Image = Global.myCustomer.My.Resources.Resources.Search
        Me.ToolContactSearch.Name = "ToolContactSearch"
        Me.ToolContactSearch.Text = "Search"
        '
        'ToolContactSearchAdvanced
        '
        Me.ToolContactSearchAdvanced.Image = Global.myCustomer.My.Resources.Resources.table_search
        Me.ToolContactSearchAdvanced.Name = "ToolContactSearchAdvanced"
        Me.ToolContactSearchAdvanced.Text = "Advanced search..."
        '
        'ToolContactSearchExtended
        '
        Me.ToolContactSearchExtended.Image = Global.myCustomer.My.Resources.Resources.dataSelect
        Me.ToolContactSearchExtended.Name = "ToolContactSearchExtended"
        Me.ToolContactSearchExtended.Text = "Extended search..."
        '
        'ToolContactSearchTags
        '
        Me.ToolContactSearchTags.Image = Global.myCustomer.My.Resources.Resources.tagx16
        Me.ToolContactSearchTags.Name = "ToolContactSearchTags"
        Me.ToolContactSearchTags.Text = "Search by tags..."
        '
        'ToolContactSearchSeparator1
        '
        Me.ToolContactSearchSeparator1.Name = "ToolContactSearchSeparator1"
        '
        'ToolContactSearchDuplicate
        '
        Me.ToolContactSearchDuplicate.Image = Global.myCustomer.My.Resources.Resources.Duplicate
        Me.ToolContactSearchDuplicate.Name = "ToolContactSearchDuplicate"
        Me.ToolContactSearchDuplicate.Text = "Search for duplicates..."
        '
        'ToolContactStatistic
        '
        Me.ToolContactStatistic.Image = Global.myCustomer.My.Resources.Resources.Statisticx16
        Me.ToolContactStatistic.Name = "ToolContactStatistic"
        Me.ToolContactStatistic.Text = "Statistics"
        '
        'ToolContactDisplayWeb
        '
        Me.ToolContactDisplayWeb.Image = Global.myCustomer.My.Resources.Resources.pageWeb
        Me.ToolContactDisplayWeb.Name = "ToolContactDisplayWeb"
        Me.ToolContactDisplayWeb.Text = "Web view"
        '
        'ToolContactSeparator3
        '
        Me.ToolContactSeparator3.Name = "ToolContactSeparator3"
        '
        'ToolContactPrint
        '
        Me.ToolContactPrint.Image = Global.myCustomer.My.Resources.Resources.List
        Me.ToolContactPrint.Name = "ToolContactPrint"
        Me.ToolContactPrint.Text = "Print"
        '
        'ToolContactExport
        '
        Me.ToolContactExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolContactExportXml, Me.ToolContactExportVCard})
        Me.ToolContactExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolContactExport.Name = "ToolContactExport"
        Me.ToolContactExport.Text = "Export"
        '
        'ToolContactExportXml
        '
        Me.ToolContactExportXml.Image = Global.myCustomer.My.Resources.Resources.table_go
        Me.ToolContactExportXml.Name = "ToolContactExportXml"
        Me.ToolContactExportXml.Text = "XML file..."
        '
        'ToolContactExportVCard
        '
        Me.ToolContactExportVCard.Image = Global.myCustomer.My.Resources.Resources.vCardExport
        Me.ToolContactExportVCard.Name = "ToolContactExportVCard"
        Me.ToolContactExportVCard.Text = "vCard files..."
        '
        'ToolContactSeparator4
        '
        Me.ToolContactSeparator4.Name = "ToolContactSeparator4"
        '
        'ToolContactEmail
        '
        Me.ToolContactEmail.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolContactEmailEmail, Me.ToolContactEmailEmailing, Me.ToolContactEmailSeparator1, Me.ToolContactEmailCopy})
        Me.ToolContactEmail.Image = Global.myCustomer.My.Resources.Resources.eMail
        Me.ToolContactEmail.Name = "ToolContactEmail"
        Me.ToolContactEmail.Text = "Email"
        '
        'ToolContactEmailEmail
        '
        Me.ToolContactEmailEmail.Image = Global.myCustomer.My.Resources.Resources.eMail
        Me.ToolContactEmailEmail.Name = "ToolContactEmailEmail"
        Me.ToolContactEmailEmail.Text = "Send an email..."
        '
        'ToolContactEmailEmailing
        '
        Me.ToolContactEmailEmailing.Image = Global.myCustomer.My.Resources.Resources.Contacts
        Me.ToolContactEmailEmailing.Name = "ToolContactEmailEmailing"
        Me.ToolContactEmailEmailing.Text = "Emailing..."
        '
        'ToolContactEmailSeparator1
        '
        Me.ToolContactEmailSeparator1.Name = "ToolContactEmailSeparator1"
        '
        'ToolContactEmailCopy
        '
        Me.ToolContactEmailCopy.Name = "ToolContactEmailCopy"
        Me.ToolContactEmailCopy.Text = "Copy the emails"
        '
        'ToolContactPhone
        '
        Me.ToolContactPhone.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolContactPhoneCampaign, Me.ToolContactPhoneSeparator1, Me.ToolContactPhoneCopy})
        Me.ToolContactPhone.Image = Global.myCustomer.My.Resources.Resources.telephone
        Me.ToolContactPhone.Name = "ToolContactPhone"
        Me.ToolContactPhone.Text = "Phone"
        '
        'ToolContactPhoneCampaign
        '
        Me.ToolContactPhoneCampaign.Image = Global.myCustomer.My.Resources.Resources.Boss
        Me.ToolContactPhoneCampaign.Name = "ToolContactPhoneCampaign"
        Me.ToolContactPhoneCampaign.Text = "Phone campaign..."
        '
        'ToolContactPhoneSeparator1
        '
        Me.ToolContactPhoneSeparator1.Name = "ToolContactPhoneSeparator1"
        '
        'ToolContactPhoneCopy
        '
        Me.ToolContactPhoneCopy.Name = "ToolContactPhoneCopy"
        Me.ToolContactPhoneCopy.Text = "Copy the phone numbers"
        '
        'ToolContactInvoice
        '
        Me.ToolContactInvoice.Image = Global.myCustomer.My.Resources.Resources.shoppingx16
        Me.ToolContactInvoice.Name = "ToolContactInvoice"
        Me.ToolContactInvoice.Text = "Invoice"
        '
        'ToolContactSeparator5
        '
        Me.ToolContactSeparator5.Name = "ToolContactSeparator5"
        '
        'ToolContactOption
        '
        Me.ToolContactOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolContactOptionConfiguration, Me.ToolContactOptionSeparator1, Me.ToolContactOptionHidePrivate, Me.ToolContactOptionSeparator2, Me.ToolContactOptionChooseCategory, Me.ToolContactOptionUnselectCategory, Me.ToolContactOptionSeparator3, Me.ToolContactOptionSetPrivate, Me.ToolContactOptionSetReminder})
        Me.ToolContactOption.Image = Global.myCustomer.My.Resources.Resources.Optionsx16
        Me.ToolContactOption.Name = "ToolContactOption"
        Me.ToolContactOption.Text = "Options"
        '
        'ToolContactOptionConfiguration
        '
        Me.ToolContactOptionConfiguration.Image = Global.myCustomer.My.Resources.Resources.interfaceTable
        Me.ToolContactOptionConfiguration.Name = "ToolContactOptionConfiguration"
        Me.ToolContactOptionConfiguration.Text = "Configure the table columns..."
        '
        'ToolContactOptionSeparator1
        '
        Me.ToolContactOptionSeparator1.Name = "ToolContactOptionSeparator1"
        '
        'ToolContactOptionHidePrivate
        '
        Me.ToolContactOptionHidePrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolContactOptionHidePrivate.Name = "ToolContactOptionHidePrivate"
        Me.ToolContactOptionHidePrivate.Text = "Show the private records"
        '
        'ToolContactOptionSeparator2
        '
        Me.ToolContactOptionSeparator2.Name = "ToolContactOptionSeparator2"
        '
        'ToolContactOptionChooseCategory
        '
        Me.ToolContactOptionChooseCategory.Image = Global.myCustomer.My.Resources.Resources.CategoryEdit
        Me.ToolContactOptionChooseCategory.Name = "ToolContactOptionChooseCategory"
        Me.ToolContactOptionChooseCategory.Text = "Choose the categories..."
        '
        'ToolContactOptionUnselectCategory
        '
        Me.ToolContactOptionUnselectCategory.Image = Global.myCustomer.My.Resources.Resources.Category
        Me.ToolContactOptionUnselectCategory.Name = "ToolContactOptionUnselectCategory"
        Me.ToolContactOptionUnselectCategory.Text = "Unselect all the categories"
        '
        'ToolContactOptionSeparator3
        '
        Me.ToolContactOptionSeparator3.Name = "ToolContactOptionSeparator3"
        '
        'ToolContactOptionSetPrivate
        '
        Me.ToolContactOptionSetPrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolContactOptionSetPrivate.Name = "ToolContactOptionSetPrivate"
        Me.ToolContactOptionSetPrivate.Text = "Set the selection private"
        '
        'ToolContactOptionSetReminder
        '
        Me.ToolContactOptionSetReminder.Image = Global.myCustomer.My.Resources.Resources.AlarmClock
        Me.ToolContactOptionSetReminder.Name = "ToolContactOptionSetReminder"
        Me.ToolContactOptionSetReminder.Text = "Set a reminder on the selection"
        '
        'ToolContactClear
        '
        Me.ToolContactClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolContactClear.Name = "ToolContactClear"
        Me.ToolContactClear.Text = "Clear"
        Me.ToolContactClear.ToolTipText = "Delete all the records of the table"
        '
        'SplitContainerContact
        '
        Me.SplitContainerContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerContact.Name = "SplitContainerContact"
        '
        'SplitContainerContact.Panel1
        '
        Me.SplitContainerContact.Panel1.Controls.Add(Me.SplitContainerContactMetric)
        '
        'SplitContainerContact.Panel2
        '
        Me.SplitContainerContact.Panel2.Controls.Add(Me.SplitContainerContactTable)
        Me.SplitContainerContact.Size = New System.Drawing.Size(900, 540)
        Me.SplitContainerContact.SplitterDistance = 220
        '
        'SplitContainerContactMetric
        '
        Me.SplitContainerContactMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerContactMetric.Name = "SplitContainerContactMetric"
        Me.SplitContainerContactMetric.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerContactMetric.Panel1
        '
        Me.SplitContainerContactMetric.Panel1.Controls.Add(Me.ListContactMetric)
        '
        'SplitContainerContactMetric.Panel2
        '
        Me.SplitContainerContactMetric.Panel2.Controls.Add(Me.ChartContact)
        Me.SplitContainerContactMetric.Size = New System.Drawing.Size(220, 540)
        Me.SplitContainerContactMetric.SplitterDistance = 300
        '
        'ColumnMetricLabelContact
        '
        Me.ColumnMetricLabelContact.Text = "Metric"
        Me.ColumnMetricLabelContact.Width = 150
        '
        'ColumnMetricValueContact
        '
        Me.ColumnMetricValueContact.Text = "Value"
        Me.ColumnMetricValueContact.Width = 60
        '
        'ListContactMetric
        '
        ListViewGroup1.Name = "GroupContactGlobal"
        ListViewGroup2.Name = "GroupContactRank"
        ListViewGroup3.Name = "GroupContactCreated"
        ListViewGroup4.Name = "GroupContactChanged"
        Me.ListContactMetric.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnMetricLabelContact, Me.ColumnMetricValueContact})
        Me.ListContactMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListContactMetric.FullRowSelect = True
        Me.ListContactMetric.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4})
        Me.ListContactMetric.Name = "ListContactMetric"
        Me.ListContactMetric.View = System.Windows.Forms.View.Details
        '
        'ChartContact
        '
        ChartArea1.Name = "ChartAreaContact"
        Me.ChartContact.ChartAreas.Add(ChartArea1)
        Me.ChartContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartContact.Name = "ChartContact"
        Series1.ChartArea = "ChartAreaContact"
        Series1.Name = "SeriesContact"
        Me.ChartContact.Series.Add(Series1)
        Title1.Name = "TitleContact"
        Title1.Text = "Contacts"
        Me.ChartContact.Titles.Add(Title1)
        '
        'SplitContainerContactTable
        '
        Me.SplitContainerContactTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerContactTable.Name = "SplitContainerContactTable"
        '
        'SplitContainerContactTable.Panel1
        '
        Me.SplitContainerContactTable.Panel1.Controls.Add(Me.ListCategoryContact)
        '
        'SplitContainerContactTable.Panel2
        '
        Me.SplitContainerContactTable.Panel2.Controls.Add(Me.SplitContainerContactData)
        Me.SplitContainerContactTable.Size = New System.Drawing.Size(676, 540)
        Me.SplitContainerContactTable.SplitterDistance = 150
        '
        'ColumnCategoryContact
        '
        Me.ColumnCategoryContact.Text = "Categories"
        Me.ColumnCategoryContact.Width = 140
        '
        'ListCategoryContact
        '
        Me.ListCategoryContact.CheckBoxes = True
        Me.ListCategoryContact.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnCategoryContact})
        Me.ListCategoryContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCategoryContact.Name = "ListCategoryContact"
        Me.ListCategoryContact.View = System.Windows.Forms.View.Details
        '
        'SplitContainerContactData
        '
        Me.SplitContainerContactData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerContactData.Name = "SplitContainerContactData"
        Me.SplitContainerContactData.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerContactData.Panel1
        '
        Me.SplitContainerContactData.Panel1.Controls.Add(Me.DataGridContact)
        '
        'SplitContainerContactData.Panel2
        '
        Me.SplitContainerContactData.Panel2.Controls.Add(Me.BrowserContact)
        Me.SplitContainerContactData.Size = New System.Drawing.Size(522, 540)
        Me.SplitContainerContactData.SplitterDistance = 340
        '
        'DataGridContact
        '
        Me.DataGridContact.AllowUserToAddRows = False
        Me.DataGridContact.AllowUserToDeleteRows = False
        Me.DataGridContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridContact.Name = "DataGridContact"
        Me.DataGridContact.ReadOnly = True
        Me.DataGridContact.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'BrowserContact
        '
        Me.BrowserContact.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BrowserContact.Name = "BrowserContact"
        '
        'TabPageCompany
        '
        Me.TabPageCompany.Controls.Add(Me.SplitContainerCompany)
        Me.TabPageCompany.Controls.Add(Me.ToolCompany)
        Me.TabPageCompany.Name = "TabPageCompany"
        Me.TabPageCompany.Text = "Companies"
        '
        'ToolCompany
        '
        Me.ToolCompany.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCompanySplit, Me.ToolCompanySplitCategory, Me.ToolCompanySeparator6, Me.ToolCompanyLabel, Me.ToolCompanyCount, Me.ToolCompanySeparator7, Me.ToolCompanyAdd, Me.ToolCompanyChange, Me.ToolCompanyDuplicate, Me.ToolCompanySeparator1, Me.ToolCompanyDelete, Me.ToolCompanySeparator2, Me.ToolCompanySearch, Me.ToolCompanyStatistic, Me.ToolCompanyDisplayWeb, Me.ToolCompanySeparator3, Me.ToolCompanyPrint, Me.ToolCompanyExport, Me.ToolCompanySeparator4, Me.ToolCompanyEmail, Me.ToolCompanyPhone, Me.ToolCompanyInvoice, Me.ToolCompanySeparator5, Me.ToolCompanyConfiguration, Me.ToolCompanyClear})
        Me.ToolCompany.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolCompany.Name = "ToolCompany"
        '
        'ToolCompanySplit
        '
        Me.ToolCompanySplit.Image = Global.myCustomer.My.Resources.Resources.SplitLeft
        Me.ToolCompanySplit.Name = "ToolCompanySplit"
        Me.ToolCompanySplit.Text = "Metrics"
        '
        'ToolCompanySplitCategory
        '
        Me.ToolCompanySplitCategory.Image = Global.myCustomer.My.Resources.Resources.SplitCategoryOff
        Me.ToolCompanySplitCategory.Name = "ToolCompanySplitCategory"
        Me.ToolCompanySplitCategory.Text = "Categories"
        '
        'ToolCompanySeparator6
        '
        Me.ToolCompanySeparator6.Name = "ToolCompanySeparator6"
        '
        'ToolCompanyLabel
        '
        Me.ToolCompanyLabel.Name = "ToolCompanyLabel"
        Me.ToolCompanyLabel.Text = "Companies"
        '
        'ToolCompanyCount
        '
        Me.ToolCompanyCount.Name = "ToolCompanyCount"
        Me.ToolCompanyCount.Text = "0"
        '
        'ToolCompanySeparator7
        '
        Me.ToolCompanySeparator7.Name = "ToolCompanySeparator7"
        '
        'ToolCompanyAdd
        '
        Me.ToolCompanyAdd.Image = Global.myCustomer.My.Resources.Resources.Add
        Me.ToolCompanyAdd.Name = "ToolCompanyAdd"
        Me.ToolCompanyAdd.Text = "Add"
        '
        'ToolCompanyChange
        '
        Me.ToolCompanyChange.Image = Global.myCustomer.My.Resources.Resources.ItemEdit
        Me.ToolCompanyChange.Name = "ToolCompanyChange"
        Me.ToolCompanyChange.Text = "Change"
        '
        'ToolCompanyDuplicate
        '
        Me.ToolCompanyDuplicate.Image = Global.myCustomer.My.Resources.Resources.Duplicate
        Me.ToolCompanyDuplicate.Name = "ToolCompanyDuplicate"
        Me.ToolCompanyDuplicate.Text = "Duplicate"
        '
        'ToolCompanySeparator1
        '
        Me.ToolCompanySeparator1.Name = "ToolCompanySeparator1"
        '
        'ToolCompanyDelete
        '
        Me.ToolCompanyDelete.Image = Global.myCustomer.My.Resources.Resources.Delete
        Me.ToolCompanyDelete.Name = "ToolCompanyDelete"
        Me.ToolCompanyDelete.Text = "Delete"
        Me.ToolCompanyDelete.ToolTipText = "Delete the selected records"
        '
        'ToolCompanySeparator2
        '
        Me.ToolCompanySeparator2.Name = "ToolCompanySeparator2"
        '
        'ToolCompanySearch
        '
        Me.ToolCompanySearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCompanySearchAdvanced, Me.ToolCompanySearchExtended, Me.ToolCompanySearchTags, Me.ToolCompanySearchSeparator1, Me.ToolCompanySearchDuplicates})
        Me.ToolCompanySearch.Image = Global.myCustomer.My.Resources.Resources.Search
        Me.ToolCompanySearch.Name = "ToolCompanySearch"
        Me.ToolCompanySearch.Text = "Search"
        '
        'ToolCompanySearchAdvanced
        '
        Me.ToolCompanySearchAdvanced.Image = Global.myCustomer.My.Resources.Resources.table_search
        Me.ToolCompanySearchAdvanced.Name = "ToolCompanySearchAdvanced"
        Me.ToolCompanySearchAdvanced.Text = "Advanced search..."
        '
        'ToolCompanySearchExtended
        '
        Me.ToolCompanySearchExtended.Image = Global.myCustomer.My.Resources.Resources.dataSelect
        Me.ToolCompanySearchExtended.Name = "ToolCompanySearchExtended"
        Me.ToolCompanySearchExtended.Text = "Extended search..."
        '
        'ToolCompanySearchTags
        '
        Me.ToolCompanySearchTags.Image = Global.myCustomer.My.Resources.Resources.tagx16
        Me.ToolCompanySearchTags.Name = "ToolCompanySearchTags"
        Me.ToolCompanySearchTags.Text = "Search by tags..."
        '
        'ToolCompanySearchSeparator1
        '
        Me.ToolCompanySearchSeparator1.Name = "ToolCompanySearchSeparator1"
        '
        'ToolCompanySearchDuplicates
        '
        Me.ToolCompanySearchDuplicates.Image = Global.myCustomer.My.Resources.Resources.Duplicate
        Me.ToolCompanySearchDuplicates.Name = "ToolCompanySearchDuplicates"
        Me.ToolCompanySearchDuplicates.Text = "Search for duplicates..."
        '
        'ToolCompanyStatistic
        '
        Me.ToolCompanyStatistic.Image = Global.myCustomer.My.Resources.Resources.Statisticx16
        Me.ToolCompanyStatistic.Name = "ToolCompanyStatistic"
        Me.ToolCompanyStatistic.Text = "Statistics"
        '
        'ToolCompanyDisplayWeb
        '
        Me.ToolCompanyDisplayWeb.Image = Global.myCustomer.My.Resources.Resources.pageWeb
        Me.ToolCompanyDisplayWeb.Name = "ToolCompanyDisplayWeb"
        Me.ToolCompanyDisplayWeb.Text = "Web view"
        '
        'ToolCompanySeparator3
        '
        Me.ToolCompanySeparator3.Name = "ToolCompanySeparator3"
        '
        'ToolCompanyPrint
        '
        Me.ToolCompanyPrint.Image = Global.myCustomer.My.Resources.Resources.List
        Me.ToolCompanyPrint.Name = "ToolCompanyPrint"
        Me.ToolCompanyPrint.Text = "Print"
        '
        'ToolCompanyExport
        '
        Me.ToolCompanyExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCompanyExportXml, Me.ToolCompanyExportVCard})
        Me.ToolCompanyExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolCompanyExport.Name = "ToolCompanyExport"
        Me.ToolCompanyExport.Text = "Export"
        '
        'ToolCompanyExportXml
        '
        Me.ToolCompanyExportXml.Image = Global.myCustomer.My.Resources.Resources.table_go
        Me.ToolCompanyExportXml.Name = "ToolCompanyExportXml"
        Me.ToolCompanyExportXml.Text = "XML file..."
        '
        'ToolCompanyExportVCard
        '
        Me.ToolCompanyExportVCard.Image = Global.myCustomer.My.Resources.Resources.vCardExport
        Me.ToolCompanyExportVCard.Name = "ToolCompanyExportVCard"
        Me.ToolCompanyExportVCard.Text = "vCard files..."
        '
        'ToolCompanySeparator4
        '
        Me.ToolCompanySeparator4.Name = "ToolCompanySeparator4"
        '
        'ToolCompanyEmail
        '
        Me.ToolCompanyEmail.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCompanyEmailEmail, Me.ToolCompanyEmailEmailing, Me.ToolCompanyEmailSeparator1, Me.ToolCompanyEmailCopy})
        Me.ToolCompanyEmail.Image = Global.myCustomer.My.Resources.Resources.eMail
        Me.ToolCompanyEmail.Name = "ToolCompanyEmail"
        Me.ToolCompanyEmail.Text = "Email"
        '
        'ToolCompanyEmailEmail
        '
        Me.ToolCompanyEmailEmail.Image = Global.myCustomer.My.Resources.Resources.eMail
        Me.ToolCompanyEmailEmail.Name = "ToolCompanyEmailEmail"
        Me.ToolCompanyEmailEmail.Text = "Send an email..."
        '
        'ToolCompanyEmailEmailing
        '
        Me.ToolCompanyEmailEmailing.Image = Global.myCustomer.My.Resources.Resources.Contacts
        Me.ToolCompanyEmailEmailing.Name = "ToolCompanyEmailEmailing"
        Me.ToolCompanyEmailEmailing.Text = "Emailing..."
        '
        'ToolCompanyEmailSeparator1
        '
        Me.ToolCompanyEmailSeparator1.Name = "ToolCompanyEmailSeparator1"
        '
        'ToolCompanyEmailCopy
        '
        Me.ToolCompanyEmailCopy.Name = "ToolCompanyEmailCopy"
        Me.ToolCompanyEmailCopy.Text = "Copy the emails"
        '
        'ToolCompanyPhone
        '
        Me.ToolCompanyPhone.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCompanyPhoneCampaign, Me.ToolCompanyPhoneSeparator1, Me.ToolCompanyPhoneCopy})
        Me.ToolCompanyPhone.Image = Global.myCustomer.My.Resources.Resources.telephone
        Me.ToolCompanyPhone.Name = "ToolCompanyPhone"
        Me.ToolCompanyPhone.Text = "Phone"
        '
        'ToolCompanyPhoneCampaign
        '
        Me.ToolCompanyPhoneCampaign.Image = Global.myCustomer.My.Resources.Resources.Boss
        Me.ToolCompanyPhoneCampaign.Name = "ToolCompanyPhoneCampaign"
        Me.ToolCompanyPhoneCampaign.Text = "Phone campaign..."
        '
        'ToolCompanyPhoneSeparator1
        '
        Me.ToolCompanyPhoneSeparator1.Name = "ToolCompanyPhoneSeparator1"
        '
        'ToolCompanyPhoneCopy
        '
        Me.ToolCompanyPhoneCopy.Name = "ToolCompanyPhoneCopy"
        Me.ToolCompanyPhoneCopy.Text = "Copy the phone numbers"
        '
        'ToolCompanyInvoice
        '
        Me.ToolCompanyInvoice.Image = Global.myCustomer.My.Resources.Resources.shoppingx16
        Me.ToolCompanyInvoice.Name = "ToolCompanyInvoice"
        Me.ToolCompanyInvoice.Text = "Invoice"
        '
        'ToolCompanySeparator5
        '
        Me.ToolCompanySeparator5.Name = "ToolCompanySeparator5"
        '
        'ToolCompanyConfiguration
        '
        Me.ToolCompanyConfiguration.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolCompanyOptionConfiguration, Me.ToolCompanyOptionSeparator1, Me.ToolCompanyOptionHidePrivate, Me.ToolCompanyOptionSeparator2, Me.ToolCompanyOptionChooseCategory, Me.ToolCompanyOptionUnselectCategory, Me.ToolCompanyOptionSeparator3, Me.ToolCompanyOptionSetPrivate, Me.ToolCompanyOptionSetReminder})
        Me.ToolCompanyConfiguration.Image = Global.myCustomer.My.Resources.Resources.Optionsx16
        Me.ToolCompanyConfiguration.Name = "ToolCompanyConfiguration"
        Me.ToolCompanyConfiguration.Text = "Options"
        '
        'ToolCompanyOptionConfiguration
        '
        Me.ToolCompanyOptionConfiguration.Image = Global.myCustomer.My.Resources.Resources.interfaceTable
        Me.ToolCompanyOptionConfiguration.Name = "ToolCompanyOptionConfiguration"
        Me.ToolCompanyOptionConfiguration.Text = "Configure the table columns..."
        '
        'ToolCompanyOptionSeparator1
        '
        Me.ToolCompanyOptionSeparator1.Name = "ToolCompanyOptionSeparator1"
        '
        'ToolCompanyOptionHidePrivate
        '
        Me.ToolCompanyOptionHidePrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolCompanyOptionHidePrivate.Name = "ToolCompanyOptionHidePrivate"
        Me.ToolCompanyOptionHidePrivate.Text = "Show the private records"
        '
        'ToolCompanyOptionSeparator2
        '
        Me.ToolCompanyOptionSeparator2.Name = "ToolCompanyOptionSeparator2"
        '
        'ToolCompanyOptionChooseCategory
        '
        Me.ToolCompanyOptionChooseCategory.Image = Global.myCustomer.My.Resources.Resources.CategoryEdit
        Me.ToolCompanyOptionChooseCategory.Name = "ToolCompanyOptionChooseCategory"
        Me.ToolCompanyOptionChooseCategory.Text = "Choose the categories..."
        '
        'ToolCompanyOptionUnselectCategory
        '
        Me.ToolCompanyOptionUnselectCategory.Image = Global.myCustomer.My.Resources.Resources.Category
        Me.ToolCompanyOptionUnselectCategory.Name = "ToolCompanyOptionUnselectCategory"
        Me.ToolCompanyOptionUnselectCategory.Text = "Unselect all the categories"
        '
        'ToolCompanyOptionSeparator3
        '
        Me.ToolCompanyOptionSeparator3.Name = "ToolCompanyOptionSeparator3"
        '
        'ToolCompanyOptionSetPrivate
        '
        Me.ToolCompanyOptionSetPrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolCompanyOptionSetPrivate.Name = "ToolCompanyOptionSetPrivate"
        Me.ToolCompanyOptionSetPrivate.Text = "Set the selection private"
        '
        'ToolCompanyOptionSetReminder
        '
        Me.ToolCompanyOptionSetReminder.Image = Global.myCustomer.My.Resources.Resources.AlarmClock
        Me.ToolCompanyOptionSetReminder.Name = "ToolCompanyOptionSetReminder"
        Me.ToolCompanyOptionSetReminder.Text = "Set a reminder on the selection"
        '
        'ToolCompanyClear
        '
        Me.ToolCompanyClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolCompanyClear.Name = "ToolCompanyClear"
        Me.ToolCompanyClear.Text = "Clear"
        Me.ToolCompanyClear.ToolTipText = "Delete all the records of the table"
        '
        'SplitContainerCompany
        '
        Me.SplitContainerCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerCompany.Name = "SplitContainerCompany"
        '
        'SplitContainerCompany.Panel1
        '
        Me.SplitContainerCompany.Panel1.Controls.Add(Me.SplitContainerCompanyMetric)
        '
        'SplitContainerCompany.Panel2
        '
        Me.SplitContainerCompany.Panel2.Controls.Add(Me.SplitContainerCompanyTable)
        Me.SplitContainerCompany.Size = New System.Drawing.Size(900, 540)
        Me.SplitContainerCompany.SplitterDistance = 220
        '
        'SplitContainerCompanyMetric
        '
        Me.SplitContainerCompanyMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerCompanyMetric.Name = "SplitContainerCompanyMetric"
        Me.SplitContainerCompanyMetric.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerCompanyMetric.Panel1
        '
        Me.SplitContainerCompanyMetric.Panel1.Controls.Add(Me.ListCompanyMetric)
        '
        'SplitContainerCompanyMetric.Panel2
        '
        Me.SplitContainerCompanyMetric.Panel2.Controls.Add(Me.ChartCompany)
        Me.SplitContainerCompanyMetric.Size = New System.Drawing.Size(220, 540)
        Me.SplitContainerCompanyMetric.SplitterDistance = 300
        '
        'ColumnMetricLabelCompany
        '
        Me.ColumnMetricLabelCompany.Text = "Metric"
        Me.ColumnMetricLabelCompany.Width = 150
        '
        'ColumnMetricValueCompany
        '
        Me.ColumnMetricValueCompany.Text = "Value"
        Me.ColumnMetricValueCompany.Width = 60
        '
        'ListCompanyMetric
        '
        ListViewGroup5.Name = "GroupCompanyGlobal"
        ListViewGroup6.Name = "GroupCompanyRank"
        ListViewGroup7.Name = "GroupCompanyCreated"
        ListViewGroup8.Name = "GroupCompanyChanged"
        Me.ListCompanyMetric.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnMetricLabelCompany, Me.ColumnMetricValueCompany})
        Me.ListCompanyMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCompanyMetric.FullRowSelect = True
        Me.ListCompanyMetric.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup5, ListViewGroup6, ListViewGroup7, ListViewGroup8})
        Me.ListCompanyMetric.Name = "ListCompanyMetric"
        Me.ListCompanyMetric.View = System.Windows.Forms.View.Details
        '
        'ChartCompany
        '
        ChartArea2.Name = "ChartAreaCompany"
        Me.ChartCompany.ChartAreas.Add(ChartArea2)
        Me.ChartCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartCompany.Name = "ChartCompany"
        Series2.ChartArea = "ChartAreaCompany"
        Series2.Name = "SeriesCompany"
        Me.ChartCompany.Series.Add(Series2)
        Title2.Name = "TitleCompany"
        Title2.Text = "Companies"
        Me.ChartCompany.Titles.Add(Title2)
        '
        'SplitContainerCompanyTable
        '
        Me.SplitContainerCompanyTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerCompanyTable.Name = "SplitContainerCompanyTable"
        '
        'SplitContainerCompanyTable.Panel1
        '
        Me.SplitContainerCompanyTable.Panel1.Controls.Add(Me.ListCategoryCompany)
        '
        'SplitContainerCompanyTable.Panel2
        '
        Me.SplitContainerCompanyTable.Panel2.Controls.Add(Me.SplitContainerCompanyData)
        Me.SplitContainerCompanyTable.Size = New System.Drawing.Size(676, 540)
        Me.SplitContainerCompanyTable.SplitterDistance = 150
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Categories"
        Me.ColumnHeader7.Width = 140
        '
        'ListCategoryCompany
        '
        Me.ListCategoryCompany.CheckBoxes = True
        Me.ListCategoryCompany.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7})
        Me.ListCategoryCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCategoryCompany.Name = "ListCategoryCompany"
        Me.ListCategoryCompany.View = System.Windows.Forms.View.Details
        '
        'SplitContainerCompanyData
        '
        Me.SplitContainerCompanyData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerCompanyData.Name = "SplitContainerCompanyData"
        Me.SplitContainerCompanyData.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerCompanyData.Panel1
        '
        Me.SplitContainerCompanyData.Panel1.Controls.Add(Me.DataGridCompany)
        '
        'SplitContainerCompanyData.Panel2
        '
        Me.SplitContainerCompanyData.Panel2.Controls.Add(Me.BrowserCompany)
        Me.SplitContainerCompanyData.Size = New System.Drawing.Size(522, 540)
        Me.SplitContainerCompanyData.SplitterDistance = 340
        '
        'DataGridCompany
        '
        Me.DataGridCompany.AllowUserToAddRows = False
        Me.DataGridCompany.AllowUserToDeleteRows = False
        Me.DataGridCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridCompany.Name = "DataGridCompany"
        Me.DataGridCompany.ReadOnly = True
        Me.DataGridCompany.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'BrowserCompany
        '
        Me.BrowserCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BrowserCompany.Name = "BrowserCompany"
        '
        'TabPageInvoice
        '
        Me.TabPageInvoice.Controls.Add(Me.SplitContainerInvoice)
        Me.TabPageInvoice.Controls.Add(Me.ToolInvoice)
        Me.TabPageInvoice.Name = "TabPageInvoice"
        Me.TabPageInvoice.Text = "Invoices"
        '
        'ToolInvoice
        '
        Me.ToolInvoice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolInvoiceSplit, Me.ToolInvoiceSplitCategory, Me.ToolInvoiceSeparator6, Me.ToolInvoiceLabel, Me.ToolInvoiceCount, Me.ToolInvoiceSeparator5, Me.ToolInvoiceAdd, Me.ToolInvoiceChange, Me.ToolInvoiceDuplicate, Me.ToolInvoiceSeparator1, Me.ToolInvoiceDelete, Me.ToolInvoiceSeparator2, Me.ToolInvoiceSearch, Me.ToolInvoiceStatistic, Me.ToolInvoiceDisplayWeb, Me.ToolInvoiceSeparator3, Me.ToolInvoicePrint, Me.ToolInvoiceExport, Me.ToolInvoiceExcel, Me.ToolInvoiceSeparator4, Me.ToolInvoiceConfiguration, Me.ToolInvoiceClear})
        Me.ToolInvoice.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolInvoice.Name = "ToolInvoice"
        '
        'ToolInvoiceSplit
        '
        Me.ToolInvoiceSplit.Image = Global.myCustomer.My.Resources.Resources.SplitLeft
        Me.ToolInvoiceSplit.Name = "ToolInvoiceSplit"
        Me.ToolInvoiceSplit.Text = "Metrics"
        '
        'ToolInvoiceSplitCategory
        '
        Me.ToolInvoiceSplitCategory.Image = Global.myCustomer.My.Resources.Resources.SplitCategoryOff
        Me.ToolInvoiceSplitCategory.Name = "ToolInvoiceSplitCategory"
        Me.ToolInvoiceSplitCategory.Text = "Categories"
        '
        'ToolInvoiceSeparator6
        '
        Me.ToolInvoiceSeparator6.Name = "ToolInvoiceSeparator6"
        '
        'ToolInvoiceLabel
        '
        Me.ToolInvoiceLabel.Name = "ToolInvoiceLabel"
        Me.ToolInvoiceLabel.Text = "Invoices"
        '
        'ToolInvoiceCount
        '
        Me.ToolInvoiceCount.Name = "ToolInvoiceCount"
        Me.ToolInvoiceCount.Text = "0"
        '
        'ToolInvoiceSeparator5
        '
        Me.ToolInvoiceSeparator5.Name = "ToolInvoiceSeparator5"
        '
        'ToolInvoiceAdd
        '
        Me.ToolInvoiceAdd.Image = Global.myCustomer.My.Resources.Resources.DataNew
        Me.ToolInvoiceAdd.Name = "ToolInvoiceAdd"
        Me.ToolInvoiceAdd.Text = "Add"
        '
        'ToolInvoiceChange
        '
        Me.ToolInvoiceChange.Image = Global.myCustomer.My.Resources.Resources.ItemEdit
        Me.ToolInvoiceChange.Name = "ToolInvoiceChange"
        Me.ToolInvoiceChange.Text = "Change"
        '
        'ToolInvoiceDuplicate
        '
        Me.ToolInvoiceDuplicate.Image = Global.myCustomer.My.Resources.Resources.Duplicate
        Me.ToolInvoiceDuplicate.Name = "ToolInvoiceDuplicate"
        Me.ToolInvoiceDuplicate.Text = "Duplicate"
        '
        'ToolInvoiceSeparator1
        '
        Me.ToolInvoiceSeparator1.Name = "ToolInvoiceSeparator1"
        '
        'ToolInvoiceDelete
        '
        Me.ToolInvoiceDelete.Image = Global.myCustomer.My.Resources.Resources.Delete
        Me.ToolInvoiceDelete.Name = "ToolInvoiceDelete"
        Me.ToolInvoiceDelete.Text = "Delete"
        Me.ToolInvoiceDelete.ToolTipText = "Delete the selected records"
        '
        'ToolInvoiceSeparator2
        '
        Me.ToolInvoiceSeparator2.Name = "ToolInvoiceSeparator2"
        '
        'ToolInvoiceSearch
        '
        Me.ToolInvoiceSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolInvoiceSearchAdvanced, Me.ToolInvoiceSearchExtended})
        Me.ToolInvoiceSearch.Image = Global.myCustomer.My.Resources.Resources.Search
        Me.ToolInvoiceSearch.Name = "ToolInvoiceSearch"
        Me.ToolInvoiceSearch.Text = "Search"
        '
        'ToolInvoiceSearchAdvanced
        '
        Me.ToolInvoiceSearchAdvanced.Image = Global.myCustomer.My.Resources.Resources.table_search
        Me.ToolInvoiceSearchAdvanced.Name = "ToolInvoiceSearchAdvanced"
        Me.ToolInvoiceSearchAdvanced.Text = "Advanced search..."
        '
        'ToolInvoiceSearchExtended
        '
        Me.ToolInvoiceSearchExtended.Image = Global.myCustomer.My.Resources.Resources.dataSelect
        Me.ToolInvoiceSearchExtended.Name = "ToolInvoiceSearchExtended"
        Me.ToolInvoiceSearchExtended.Text = "Extended search..."
        '
        'ToolInvoiceStatistic
        '
        Me.ToolInvoiceStatistic.Image = Global.myCustomer.My.Resources.Resources.Statisticx16
        Me.ToolInvoiceStatistic.Name = "ToolInvoiceStatistic"
        Me.ToolInvoiceStatistic.Text = "Statistics"
        '
        'ToolInvoiceDisplayWeb
        '
        Me.ToolInvoiceDisplayWeb.Image = Global.myCustomer.My.Resources.Resources.pageWeb
        Me.ToolInvoiceDisplayWeb.Name = "ToolInvoiceDisplayWeb"
        Me.ToolInvoiceDisplayWeb.Text = "Web view"
        '
        'ToolInvoiceSeparator3
        '
        Me.ToolInvoiceSeparator3.Name = "ToolInvoiceSeparator3"
        '
        'ToolInvoicePrint
        '
        Me.ToolInvoicePrint.Image = Global.myCustomer.My.Resources.Resources.List
        Me.ToolInvoicePrint.Name = "ToolInvoicePrint"
        Me.ToolInvoicePrint.Text = "Print"
        '
        'ToolInvoiceExport
        '
        Me.ToolInvoiceExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolInvoiceExportXml})
        Me.ToolInvoiceExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolInvoiceExport.Name = "ToolInvoiceExport"
        Me.ToolInvoiceExport.Text = "Export"
        '
        'ToolInvoiceExportXml
        '
        Me.ToolInvoiceExportXml.Image = Global.myCustomer.My.Resources.Resources.table_go
        Me.ToolInvoiceExportXml.Name = "ToolInvoiceExportXml"
        Me.ToolInvoiceExportXml.Text = "XML file..."
        '
        'ToolInvoiceExcel
        '
        Me.ToolInvoiceExcel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolInvoiceExportExcel, Me.ToolInvoiceExcellSeperator1, Me.ToolInvoiceExcelConfiguration})
        Me.ToolInvoiceExcel.Image = Global.myCustomer.My.Resources.Resources.Excelx16
        Me.ToolInvoiceExcel.Name = "ToolInvoiceExcel"
        Me.ToolInvoiceExcel.Text = "Excel"
        '
        'ToolInvoiceExportExcel
        '
        Me.ToolInvoiceExportExcel.Image = Global.myCustomer.My.Resources.Resources.Excelx16
        Me.ToolInvoiceExportExcel.Name = "ToolInvoiceExportExcel"
        Me.ToolInvoiceExportExcel.Text = "Export to Excel..."
        '
        'ToolInvoiceExcellSeperator1
        '
        Me.ToolInvoiceExcellSeperator1.Name = "ToolInvoiceExcellSeperator1"
        '
        'ToolInvoiceExcelConfiguration
        '
        Me.ToolInvoiceExcelConfiguration.Image = Global.myCustomer.My.Resources.Resources.Optionsx16
        Me.ToolInvoiceExcelConfiguration.Name = "ToolInvoiceExcelConfiguration"
        Me.ToolInvoiceExcelConfiguration.Text = "Excel configuration..."
        '
        'ToolInvoiceSeparator4
        '
        Me.ToolInvoiceSeparator4.Name = "ToolInvoiceSeparator4"
        '
        'ToolInvoiceConfiguration
        '
        Me.ToolInvoiceConfiguration.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolInvoiceOptionConfiguration, Me.ToolInvoiceOptionSeparator1, Me.ToolInvoiceOptionHidePrivate, Me.ToolInvoiceOptionSeparator2, Me.ToolInvoiceOptionChooseCategory, Me.ToolInvoiceOptionUnselectCategory, Me.ToolInvoiceOptionSeparator3, Me.ToolInvoiceOptionSetPrivate, Me.ToolInvoiceOptionSetReminder})
        Me.ToolInvoiceConfiguration.Image = Global.myCustomer.My.Resources.Resources.Optionsx16
        Me.ToolInvoiceConfiguration.Name = "ToolInvoiceConfiguration"
        Me.ToolInvoiceConfiguration.Text = "Options"
        '
        'ToolInvoiceOptionConfiguration
        '
        Me.ToolInvoiceOptionConfiguration.Image = Global.myCustomer.My.Resources.Resources.interfaceTable
        Me.ToolInvoiceOptionConfiguration.Name = "ToolInvoiceOptionConfiguration"
        Me.ToolInvoiceOptionConfiguration.Text = "Configure the table columns..."
        '
        'ToolInvoiceOptionSeparator1
        '
        Me.ToolInvoiceOptionSeparator1.Name = "ToolInvoiceOptionSeparator1"
        '
        'ToolInvoiceOptionHidePrivate
        '
        Me.ToolInvoiceOptionHidePrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolInvoiceOptionHidePrivate.Name = "ToolInvoiceOptionHidePrivate"
        Me.ToolInvoiceOptionHidePrivate.Text = "Show the private records"
        '
        'ToolInvoiceOptionSeparator2
        '
        Me.ToolInvoiceOptionSeparator2.Name = "ToolInvoiceOptionSeparator2"
        '
        'ToolInvoiceOptionChooseCategory
        '
        Me.ToolInvoiceOptionChooseCategory.Image = Global.myCustomer.My.Resources.Resources.CategoryEdit
        Me.ToolInvoiceOptionChooseCategory.Name = "ToolInvoiceOptionChooseCategory"
        Me.ToolInvoiceOptionChooseCategory.Text = "Choose the categories..."
        '
        'ToolInvoiceOptionUnselectCategory
        '
        Me.ToolInvoiceOptionUnselectCategory.Image = Global.myCustomer.My.Resources.Resources.Category
        Me.ToolInvoiceOptionUnselectCategory.Name = "ToolInvoiceOptionUnselectCategory"
        Me.ToolInvoiceOptionUnselectCategory.Text = "Unselect all the categories"
        '
        'ToolInvoiceOptionSeparator3
        '
        Me.ToolInvoiceOptionSeparator3.Name = "ToolInvoiceOptionSeparator3"
        '
        'ToolInvoiceOptionSetPrivate
        '
        Me.ToolInvoiceOptionSetPrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolInvoiceOptionSetPrivate.Name = "ToolInvoiceOptionSetPrivate"
        Me.ToolInvoiceOptionSetPrivate.Text = "Set the selection private"
        '
        'ToolInvoiceOptionSetReminder
        '
        Me.ToolInvoiceOptionSetReminder.Image = Global.myCustomer.My.Resources.Resources.AlarmClock
        Me.ToolInvoiceOptionSetReminder.Name = "ToolInvoiceOptionSetReminder"
        Me.ToolInvoiceOptionSetReminder.Text = "Set a reminder on the selection"
        '
        'ToolInvoiceClear
        '
        Me.ToolInvoiceClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolInvoiceClear.Name = "ToolInvoiceClear"
        Me.ToolInvoiceClear.Text = "Clear"
        Me.ToolInvoiceClear.ToolTipText = "Delete all the records of the table"
        '
        'SplitContainerInvoice
        '
        Me.SplitContainerInvoice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerInvoice.Name = "SplitContainerInvoice"
        '
        'SplitContainerInvoice.Panel1
        '
        Me.SplitContainerInvoice.Panel1.Controls.Add(Me.SplitContainerInvoiceMetric)
        '
        'SplitContainerInvoice.Panel2
        '
        Me.SplitContainerInvoice.Panel2.Controls.Add(Me.SplitContainerInvoiceTable)
        Me.SplitContainerInvoice.Size = New System.Drawing.Size(900, 540)
        Me.SplitContainerInvoice.SplitterDistance = 220
        '
        'SplitContainerInvoiceMetric
        '
        Me.SplitContainerInvoiceMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerInvoiceMetric.Name = "SplitContainerInvoiceMetric"
        Me.SplitContainerInvoiceMetric.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerInvoiceMetric.Panel1
        '
        Me.SplitContainerInvoiceMetric.Panel1.Controls.Add(Me.ListInvoiceMetric)
        '
        'SplitContainerInvoiceMetric.Panel2
        '
        Me.SplitContainerInvoiceMetric.Panel2.Controls.Add(Me.ChartInvoice)
        Me.SplitContainerInvoiceMetric.Size = New System.Drawing.Size(220, 540)
        Me.SplitContainerInvoiceMetric.SplitterDistance = 300
        '
        'ColumnMetricLabelInvoice
        '
        Me.ColumnMetricLabelInvoice.Text = "Metric"
        Me.ColumnMetricLabelInvoice.Width = 150
        '
        'ColumnMetricValueInvoice
        '
        Me.ColumnMetricValueInvoice.Text = "Value"
        Me.ColumnMetricValueInvoice.Width = 60
        '
        'ListInvoiceMetric
        '
        ListViewGroup9.Name = "GroupInvoiceGlobal"
        ListViewGroup10.Name = "GroupInvoiceStatus"
        ListViewGroup11.Name = "GroupInvoiceCreated"
        ListViewGroup12.Name = "GroupInvoiceChanged"
        Me.ListInvoiceMetric.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnMetricLabelInvoice, Me.ColumnMetricValueInvoice})
        Me.ListInvoiceMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListInvoiceMetric.FullRowSelect = True
        Me.ListInvoiceMetric.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup9, ListViewGroup10, ListViewGroup11, ListViewGroup12})
        Me.ListInvoiceMetric.Name = "ListInvoiceMetric"
        Me.ListInvoiceMetric.View = System.Windows.Forms.View.Details
        '
        'ChartInvoice
        '
        ChartArea3.Name = "ChartAreaInvoice"
        Me.ChartInvoice.ChartAreas.Add(ChartArea3)
        Me.ChartInvoice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartInvoice.Name = "ChartInvoice"
        Series3.ChartArea = "ChartAreaInvoice"
        Series3.Name = "SeriesInvoice"
        Me.ChartInvoice.Series.Add(Series3)
        Title3.Name = "TitleInvoice"
        Title3.Text = "Invoices"
        Me.ChartInvoice.Titles.Add(Title3)
        '
        'SplitContainerInvoiceTable
        '
        Me.SplitContainerInvoiceTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerInvoiceTable.Name = "SplitContainerInvoiceTable"
        '
        'SplitContainerInvoiceTable.Panel1
        '
        Me.SplitContainerInvoiceTable.Panel1.Controls.Add(Me.ListCategoryInvoice)
        '
        'SplitContainerInvoiceTable.Panel2
        '
        Me.SplitContainerInvoiceTable.Panel2.Controls.Add(Me.SplitContainerInvoiceData)
        Me.SplitContainerInvoiceTable.Size = New System.Drawing.Size(676, 540)
        Me.SplitContainerInvoiceTable.SplitterDistance = 150
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Categories"
        Me.ColumnHeader8.Width = 140
        '
        'ListCategoryInvoice
        '
        Me.ListCategoryInvoice.CheckBoxes = True
        Me.ListCategoryInvoice.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader8})
        Me.ListCategoryInvoice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCategoryInvoice.Name = "ListCategoryInvoice"
        Me.ListCategoryInvoice.View = System.Windows.Forms.View.Details
        '
        'SplitContainerInvoiceData
        '
        Me.SplitContainerInvoiceData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerInvoiceData.Name = "SplitContainerInvoiceData"
        Me.SplitContainerInvoiceData.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerInvoiceData.Panel1
        '
        Me.SplitContainerInvoiceData.Panel1.Controls.Add(Me.DataGridInvoice)
        '
        'SplitContainerInvoiceData.Panel2
        '
        Me.SplitContainerInvoiceData.Panel2.Controls.Add(Me.BrowserInvoice)
        Me.SplitContainerInvoiceData.Size = New System.Drawing.Size(522, 540)
        Me.SplitContainerInvoiceData.SplitterDistance = 340
        '
        'DataGridInvoice
        '
        Me.DataGridInvoice.AllowUserToAddRows = False
        Me.DataGridInvoice.AllowUserToDeleteRows = False
        Me.DataGridInvoice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridInvoice.Name = "DataGridInvoice"
        Me.DataGridInvoice.ReadOnly = True
        Me.DataGridInvoice.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'BrowserInvoice
        '
        Me.BrowserInvoice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BrowserInvoice.Name = "BrowserInvoice"
        '
        'TabPageProspect
        '
        Me.TabPageProspect.Controls.Add(Me.SplitContainerProspect)
        Me.TabPageProspect.Controls.Add(Me.ToolProspect)
        Me.TabPageProspect.Name = "TabPageProspect"
        Me.TabPageProspect.Text = "Prospects"
        '
        'ToolProspect
        '
        Me.ToolProspect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProspectSplit, Me.ToolProspectSplitCategory, Me.ToolProspectSeparator6, Me.ToolProspectLabel, Me.ToolProspectCount, Me.ToolProspectSeparator5, Me.ToolProspectAdd, Me.ToolProspectChange, Me.ToolProspectDuplicate, Me.ToolProspectSeparator1, Me.ToolProspectDelete, Me.ToolProspectSeparator2, Me.ToolProspectSearch, Me.ToolProspectDisplayWeb, Me.ToolProspectSeparator3, Me.ToolProspectPrint, Me.ToolProspectExport, Me.ToolProspectSeparator4, Me.ToolProspectOption, Me.ToolProspectClear})
        Me.ToolProspect.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolProspect.Name = "ToolProspect"
        '
        'ToolProspectSplit
        '
        Me.ToolProspectSplit.Image = Global.myCustomer.My.Resources.Resources.SplitLeft
        Me.ToolProspectSplit.Name = "ToolProspectSplit"
        Me.ToolProspectSplit.Text = "Metrics"
        '
        'ToolProspectSplitCategory
        '
        Me.ToolProspectSplitCategory.Image = Global.myCustomer.My.Resources.Resources.SplitCategoryOff
        Me.ToolProspectSplitCategory.Name = "ToolProspectSplitCategory"
        Me.ToolProspectSplitCategory.Text = "Categories"
        '
        'ToolProspectSeparator6
        '
        Me.ToolProspectSeparator6.Name = "ToolProspectSeparator6"
        '
        'ToolProspectLabel
        '
        Me.ToolProspectLabel.Name = "ToolProspectLabel"
        Me.ToolProspectLabel.Text = "Prospects"
        '
        'ToolProspectCount
        '
        Me.ToolProspectCount.Name = "ToolProspectCount"
        Me.ToolProspectCount.Text = "0"
        '
        'ToolProspectSeparator5
        '
        Me.ToolProspectSeparator5.Name = "ToolProspectSeparator5"
        '
        'ToolProspectAdd
        '
        Me.ToolProspectAdd.Image = Global.myCustomer.My.Resources.Resources.Add
        Me.ToolProspectAdd.Name = "ToolProspectAdd"
        Me.ToolProspectAdd.Text = "Add"
        '
        'ToolProspectChange
        '
        Me.ToolProspectChange.Image = Global.myCustomer.My.Resources.Resources.ItemEdit
        Me.ToolProspectChange.Name = "ToolProspectChange"
        Me.ToolProspectChange.Text = "Change"
        '
        'ToolProspectDuplicate
        '
        Me.ToolProspectDuplicate.Image = Global.myCustomer.My.Resources.Resources.Duplicate
        Me.ToolProspectDuplicate.Name = "ToolProspectDuplicate"
        Me.ToolProspectDuplicate.Text = "Duplicate"
        '
        'ToolProspectSeparator1
        '
        Me.ToolProspectSeparator1.Name = "ToolProspectSeparator1"
        '
        'ToolProspectDelete
        '
        Me.ToolProspectDelete.Image = Global.myCustomer.My.Resources.Resources.Delete
        Me.ToolProspectDelete.Name = "ToolProspectDelete"
        Me.ToolProspectDelete.Text = "Delete"
        Me.ToolProspectDelete.ToolTipText = "Delete the selected records"
        '
        'ToolProspectSeparator2
        '
        Me.ToolProspectSeparator2.Name = "ToolProspectSeparator2"
        '
        'ToolProspectSearch
        '
        Me.ToolProspectSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProspectSearchAdvanced, Me.ToolProspectSearchExtended})
        Me.ToolProspectSearch.Image = Global.myCustomer.My.Resources.Resources.Search
        Me.ToolProspectSearch.Name = "ToolProspectSearch"
        Me.ToolProspectSearch.Text = "Search"
        '
        'ToolProspectSearchAdvanced
        '
        Me.ToolProspectSearchAdvanced.Image = Global.myCustomer.My.Resources.Resources.table_search
        Me.ToolProspectSearchAdvanced.Name = "ToolProspectSearchAdvanced"
        Me.ToolProspectSearchAdvanced.Text = "Advanced search..."
        '
        'ToolProspectSearchExtended
        '
        Me.ToolProspectSearchExtended.Image = Global.myCustomer.My.Resources.Resources.dataSelect
        Me.ToolProspectSearchExtended.Name = "ToolProspectSearchExtended"
        Me.ToolProspectSearchExtended.Text = "Extended search..."
        '
        'ToolProspectDisplayWeb
        '
        Me.ToolProspectDisplayWeb.Image = Global.myCustomer.My.Resources.Resources.pageWeb
        Me.ToolProspectDisplayWeb.Name = "ToolProspectDisplayWeb"
        Me.ToolProspectDisplayWeb.Text = "Web view"
        '
        'ToolProspectSeparator3
        '
        Me.ToolProspectSeparator3.Name = "ToolProspectSeparator3"
        '
        'ToolProspectPrint
        '
        Me.ToolProspectPrint.Image = Global.myCustomer.My.Resources.Resources.List
        Me.ToolProspectPrint.Name = "ToolProspectPrint"
        Me.ToolProspectPrint.Text = "Print"
        '
        'ToolProspectExport
        '
        Me.ToolProspectExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolProspectExport.Name = "ToolProspectExport"
        Me.ToolProspectExport.Text = "Export"
        '
        'ToolProspectSeparator4
        '
        Me.ToolProspectSeparator4.Name = "ToolProspectSeparator4"
        '
        'ToolProspectOption
        '
        Me.ToolProspectOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProspectOptionConfiguration, Me.ToolProspectOptionSeparator1, Me.ToolProspectOptionHidePrivate, Me.ToolProspectOptionSeparator2, Me.ToolProspectOptionChooseCategory, Me.ToolProspectOptionUnselectCategory, Me.ToolProspectOptionSeparator3, Me.ToolProspectOptionSetPrivate, Me.ToolProspectOptionSetReminder})
        Me.ToolProspectOption.Image = Global.myCustomer.My.Resources.Resources.Optionsx16
        Me.ToolProspectOption.Name = "ToolProspectOption"
        Me.ToolProspectOption.Text = "Options"
        '
        'ToolProspectOptionConfiguration
        '
        Me.ToolProspectOptionConfiguration.Image = Global.myCustomer.My.Resources.Resources.interfaceTable
        Me.ToolProspectOptionConfiguration.Name = "ToolProspectOptionConfiguration"
        Me.ToolProspectOptionConfiguration.Text = "Configure the table columns..."
        '
        'ToolProspectOptionSeparator1
        '
        Me.ToolProspectOptionSeparator1.Name = "ToolProspectOptionSeparator1"
        '
        'ToolProspectOptionHidePrivate
        '
        Me.ToolProspectOptionHidePrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolProspectOptionHidePrivate.Name = "ToolProspectOptionHidePrivate"
        Me.ToolProspectOptionHidePrivate.Text = "Show the private records"
        '
        'ToolProspectOptionSeparator2
        '
        Me.ToolProspectOptionSeparator2.Name = "ToolProspectOptionSeparator2"
        '
        'ToolProspectOptionChooseCategory
        '
        Me.ToolProspectOptionChooseCategory.Image = Global.myCustomer.My.Resources.Resources.CategoryEdit
        Me.ToolProspectOptionChooseCategory.Name = "ToolProspectOptionChooseCategory"
        Me.ToolProspectOptionChooseCategory.Text = "Choose the categories..."
        '
        'ToolProspectOptionUnselectCategory
        '
        Me.ToolProspectOptionUnselectCategory.Image = Global.myCustomer.My.Resources.Resources.Category
        Me.ToolProspectOptionUnselectCategory.Name = "ToolProspectOptionUnselectCategory"
        Me.ToolProspectOptionUnselectCategory.Text = "Unselect all the categories"
        '
        'ToolProspectOptionSeparator3
        '
        Me.ToolProspectOptionSeparator3.Name = "ToolProspectOptionSeparator3"
        '
        'ToolProspectOptionSetPrivate
        '
        Me.ToolProspectOptionSetPrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolProspectOptionSetPrivate.Name = "ToolProspectOptionSetPrivate"
        Me.ToolProspectOptionSetPrivate.Text = "Set the selection private"
        '
        'ToolProspectOptionSetReminder
        '
        Me.ToolProspectOptionSetReminder.Image = Global.myCustomer.My.Resources.Resources.AlarmClock
        Me.ToolProspectOptionSetReminder.Name = "ToolProspectOptionSetReminder"
        Me.ToolProspectOptionSetReminder.Text = "Set a reminder on the selection"
        '
        'ToolProspectClear
        '
        Me.ToolProspectClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolProspectClear.Name = "ToolProspectClear"
        Me.ToolProspectClear.Text = "Clear"
        Me.ToolProspectClear.ToolTipText = "Delete all the records of the table"
        '
        'SplitContainerProspect
        '
        Me.SplitContainerProspect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerProspect.Name = "SplitContainerProspect"
        '
        'SplitContainerProspect.Panel1
        '
        Me.SplitContainerProspect.Panel1.Controls.Add(Me.SplitContainerProspectMetric)
        '
        'SplitContainerProspect.Panel2
        '
        Me.SplitContainerProspect.Panel2.Controls.Add(Me.SplitContainerProspectTable)
        Me.SplitContainerProspect.Size = New System.Drawing.Size(900, 540)
        Me.SplitContainerProspect.SplitterDistance = 220
        '
        'SplitContainerProspectMetric
        '
        Me.SplitContainerProspectMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerProspectMetric.Name = "SplitContainerProspectMetric"
        Me.SplitContainerProspectMetric.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerProspectMetric.Panel1
        '
        Me.SplitContainerProspectMetric.Panel1.Controls.Add(Me.ListProspectMetric)
        '
        'SplitContainerProspectMetric.Panel2
        '
        Me.SplitContainerProspectMetric.Panel2.Controls.Add(Me.ChartProspect)
        Me.SplitContainerProspectMetric.Size = New System.Drawing.Size(220, 540)
        Me.SplitContainerProspectMetric.SplitterDistance = 300
        '
        'ColumnMetricLabelProspect
        '
        Me.ColumnMetricLabelProspect.Text = "Metric"
        Me.ColumnMetricLabelProspect.Width = 150
        '
        'ColumnMetricValueProspect
        '
        Me.ColumnMetricValueProspect.Text = "Value"
        Me.ColumnMetricValueProspect.Width = 60
        '
        'ListProspectMetric
        '
        ListViewGroup13.Name = "GroupProspectGlobal"
        ListViewGroup14.Name = "GroupProspectStatus"
        ListViewGroup15.Name = "GroupProspectCreated"
        ListViewGroup16.Name = "GroupProspectChanged"
        Me.ListProspectMetric.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnMetricLabelProspect, Me.ColumnMetricValueProspect})
        Me.ListProspectMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListProspectMetric.FullRowSelect = True
        Me.ListProspectMetric.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup13, ListViewGroup14, ListViewGroup15, ListViewGroup16})
        Me.ListProspectMetric.Name = "ListProspectMetric"
        Me.ListProspectMetric.View = System.Windows.Forms.View.Details
        '
        'ChartProspect
        '
        ChartArea4.Name = "ChartAreaProspect"
        Me.ChartProspect.ChartAreas.Add(ChartArea4)
        Me.ChartProspect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartProspect.Name = "ChartProspect"
        Series4.ChartArea = "ChartAreaProspect"
        Series4.Name = "SeriesProspect"
        Me.ChartProspect.Series.Add(Series4)
        Title4.Name = "TitleProspect"
        Title4.Text = "Prospects"
        Me.ChartProspect.Titles.Add(Title4)
        '
        'SplitContainerProspectTable
        '
        Me.SplitContainerProspectTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerProspectTable.Name = "SplitContainerProspectTable"
        '
        'SplitContainerProspectTable.Panel1
        '
        Me.SplitContainerProspectTable.Panel1.Controls.Add(Me.ListCategoryProspect)
        '
        'SplitContainerProspectTable.Panel2
        '
        Me.SplitContainerProspectTable.Panel2.Controls.Add(Me.DataGridProspect)
        Me.SplitContainerProspectTable.Panel2.Controls.Add(Me.BrowserProspect)
        Me.SplitContainerProspectTable.Size = New System.Drawing.Size(676, 540)
        Me.SplitContainerProspectTable.SplitterDistance = 150
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Categories"
        Me.ColumnHeader9.Width = 140
        '
        'ListCategoryProspect
        '
        Me.ListCategoryProspect.CheckBoxes = True
        Me.ListCategoryProspect.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9})
        Me.ListCategoryProspect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCategoryProspect.Name = "ListCategoryProspect"
        Me.ListCategoryProspect.View = System.Windows.Forms.View.Details
        '
        'DataGridProspect
        '
        Me.DataGridProspect.AllowUserToAddRows = False
        Me.DataGridProspect.AllowUserToDeleteRows = False
        Me.DataGridProspect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridProspect.Name = "DataGridProspect"
        Me.DataGridProspect.ReadOnly = True
        Me.DataGridProspect.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'BrowserProspect
        '
        Me.BrowserProspect.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BrowserProspect.Name = "BrowserProspect"
        Me.BrowserProspect.Size = New System.Drawing.Size(250, 200)
        '
        'TabPageProduct
        '
        Me.TabPageProduct.Controls.Add(Me.SplitContainerProduct)
        Me.TabPageProduct.Controls.Add(Me.ToolProduct)
        Me.TabPageProduct.Name = "TabPageProduct"
        Me.TabPageProduct.Text = "Products"
        '
        'ToolProduct
        '
        Me.ToolProduct.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProductSplit, Me.ToolProductSplitCategory, Me.ToolProductSeparator6, Me.ToolProductLabel, Me.ToolProductCount, Me.ToolProductSeparator5, Me.ToolProductAdd, Me.ToolProductChange, Me.ToolProductDuplicate, Me.ToolProductSeparator1, Me.ToolProductDelete, Me.ToolProductSeparator2, Me.ToolProductSearch, Me.ToolProductStatistic, Me.ToolProductDisplayWeb, Me.ToolProductSeparator3, Me.ToolProductPrint, Me.ToolProductExport, Me.ToolProductSeparator4, Me.ToolProductOption, Me.ToolProductClear})
        Me.ToolProduct.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolProduct.Name = "ToolProduct"
        '
        'ToolProductSplit
        '
        Me.ToolProductSplit.Image = Global.myCustomer.My.Resources.Resources.SplitLeft
        Me.ToolProductSplit.Name = "ToolProductSplit"
        Me.ToolProductSplit.Text = "Metrics"
        '
        'ToolProductSplitCategory
        '
        Me.ToolProductSplitCategory.Image = Global.myCustomer.My.Resources.Resources.SplitCategoryOff
        Me.ToolProductSplitCategory.Name = "ToolProductSplitCategory"
        Me.ToolProductSplitCategory.Text = "Categories"
        '
        'ToolProductSeparator6
        '
        Me.ToolProductSeparator6.Name = "ToolProductSeparator6"
        '
        'ToolProductLabel
        '
        Me.ToolProductLabel.Name = "ToolProductLabel"
        Me.ToolProductLabel.Text = "Products"
        '
        'ToolProductCount
        '
        Me.ToolProductCount.Name = "ToolProductCount"
        Me.ToolProductCount.Text = "0"
        '
        'ToolProductSeparator5
        '
        Me.ToolProductSeparator5.Name = "ToolProductSeparator5"
        '
        'ToolProductAdd
        '
        Me.ToolProductAdd.Image = Global.myCustomer.My.Resources.Resources.Add
        Me.ToolProductAdd.Name = "ToolProductAdd"
        Me.ToolProductAdd.Text = "Add"
        '
        'ToolProductChange
        '
        Me.ToolProductChange.Image = Global.myCustomer.My.Resources.Resources.ItemEdit
        Me.ToolProductChange.Name = "ToolProductChange"
        Me.ToolProductChange.Text = "Change"
        '
        'ToolProductDuplicate
        '
        Me.ToolProductDuplicate.Image = Global.myCustomer.My.Resources.Resources.Duplicate
        Me.ToolProductDuplicate.Name = "ToolProductDuplicate"
        Me.ToolProductDuplicate.Text = "Duplicate"
        '
        'ToolProductSeparator1
        '
        Me.ToolProductSeparator1.Name = "ToolProductSeparator1"
        '
        'ToolProductDelete
        '
        Me.ToolProductDelete.Image = Global.myCustomer.My.Resources.Resources.Delete
        Me.ToolProductDelete.Name = "ToolProductDelete"
        Me.ToolProductDelete.Text = "Delete"
        Me.ToolProductDelete.ToolTipText = "Delete the selected records"
        '
        'ToolProductSeparator2
        '
        Me.ToolProductSeparator2.Name = "ToolProductSeparator2"
        '
        'ToolProductSearch
        '
        Me.ToolProductSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProductSearchAdvanced, Me.ToolProductSearchExtended, Me.ToolProductSearchSeparator1, Me.ToolProductSearchTags})
        Me.ToolProductSearch.Image = Global.myCustomer.My.Resources.Resources.Search
        Me.ToolProductSearch.Name = "ToolProductSearch"
        Me.ToolProductSearch.Text = "Search"
        '
        'ToolProductSearchAdvanced
        '
        Me.ToolProductSearchAdvanced.Image = Global.myCustomer.My.Resources.Resources.table_search
        Me.ToolProductSearchAdvanced.Name = "ToolProductSearchAdvanced"
        Me.ToolProductSearchAdvanced.Text = "Advanced search..."
        '
        'ToolProductSearchExtended
        '
        Me.ToolProductSearchExtended.Image = Global.myCustomer.My.Resources.Resources.dataSelect
        Me.ToolProductSearchExtended.Name = "ToolProductSearchExtended"
        Me.ToolProductSearchExtended.Text = "Extended search..."
        '
        'ToolProductSearchSeparator1
        '
        Me.ToolProductSearchSeparator1.Name = "ToolProductSearchSeparator1"
        '
        'ToolProductSearchTags
        '
        Me.ToolProductSearchTags.Image = Global.myCustomer.My.Resources.Resources.tagx16
        Me.ToolProductSearchTags.Name = "ToolProductSearchTags"
        Me.ToolProductSearchTags.Text = "Search by tags..."
        '
        'ToolProductStatistic
        '
        Me.ToolProductStatistic.Image = Global.myCustomer.My.Resources.Resources.Statisticx16
        Me.ToolProductStatistic.Name = "ToolProductStatistic"
        Me.ToolProductStatistic.Text = "Statistics"
        '
        'ToolProductDisplayWeb
        '
        Me.ToolProductDisplayWeb.Image = Global.myCustomer.My.Resources.Resources.pageWeb
        Me.ToolProductDisplayWeb.Name = "ToolProductDisplayWeb"
        Me.ToolProductDisplayWeb.Text = "Web view"
        '
        'ToolProductSeparator3
        '
        Me.ToolProductSeparator3.Name = "ToolProductSeparator3"
        '
        'ToolProductPrint
        '
        Me.ToolProductPrint.Image = Global.myCustomer.My.Resources.Resources.List
        Me.ToolProductPrint.Name = "ToolProductPrint"
        Me.ToolProductPrint.Text = "Print"
        '
        'ToolProductExport
        '
        Me.ToolProductExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProductExportXml})
        Me.ToolProductExport.Image = Global.myCustomer.My.Resources.Resources.dataExport
        Me.ToolProductExport.Name = "ToolProductExport"
        Me.ToolProductExport.Text = "Export"
        '
        'ToolProductExportXml
        '
        Me.ToolProductExportXml.Image = Global.myCustomer.My.Resources.Resources.table_go
        Me.ToolProductExportXml.Name = "ToolProductExportXml"
        Me.ToolProductExportXml.Text = "XML file..."
        '
        'ToolProductSeparator4
        '
        Me.ToolProductSeparator4.Name = "ToolProductSeparator4"
        '
        'ToolProductOption
        '
        Me.ToolProductOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolProductOptionConfiguration, Me.ToolProductOptionSeparator1, Me.ToolProductOptionHidePrivate, Me.ToolProductOptionSeparator2, Me.ToolProductOptionChooseCategory, Me.ToolProductOptionUnselectCategory, Me.ToolproductOptionSeparator3, Me.ToolProductOptionSetPrivate, Me.ToolProductOptionSetReminder})
        Me.ToolProductOption.Image = Global.myCustomer.My.Resources.Resources.Optionsx16
        Me.ToolProductOption.Name = "ToolProductOption"
        Me.ToolProductOption.Text = "Options"
        '
        'ToolProductOptionConfiguration
        '
        Me.ToolProductOptionConfiguration.Image = Global.myCustomer.My.Resources.Resources.interfaceTable
        Me.ToolProductOptionConfiguration.Name = "ToolProductOptionConfiguration"
        Me.ToolProductOptionConfiguration.Text = "Configure the table columns..."
        '
        'ToolProductOptionSeparator1
        '
        Me.ToolProductOptionSeparator1.Name = "ToolProductOptionSeparator1"
        '
        'ToolProductOptionHidePrivate
        '
        Me.ToolProductOptionHidePrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolProductOptionHidePrivate.Name = "ToolProductOptionHidePrivate"
        Me.ToolProductOptionHidePrivate.Text = "Show the private records"
        '
        'ToolProductOptionSeparator2
        '
        Me.ToolProductOptionSeparator2.Name = "ToolProductOptionSeparator2"
        '
        'ToolProductOptionChooseCategory
        '
        Me.ToolProductOptionChooseCategory.Image = Global.myCustomer.My.Resources.Resources.CategoryEdit
        Me.ToolProductOptionChooseCategory.Name = "ToolProductOptionChooseCategory"
        Me.ToolProductOptionChooseCategory.Text = "Choose the categories..."
        '
        'ToolProductOptionUnselectCategory
        '
        Me.ToolProductOptionUnselectCategory.Image = Global.myCustomer.My.Resources.Resources.Category
        Me.ToolProductOptionUnselectCategory.Name = "ToolProductOptionUnselectCategory"
        Me.ToolProductOptionUnselectCategory.Text = "Unselect all the categories"
        '
        'ToolproductOptionSeparator3
        '
        Me.ToolproductOptionSeparator3.Name = "ToolproductOptionSeparator3"
        '
        'ToolProductOptionSetPrivate
        '
        Me.ToolProductOptionSetPrivate.Image = Global.myCustomer.My.Resources.Resources.Shieldx16
        Me.ToolProductOptionSetPrivate.Name = "ToolProductOptionSetPrivate"
        Me.ToolProductOptionSetPrivate.Text = "Set the selection private"
        '
        'ToolProductOptionSetReminder
        '
        Me.ToolProductOptionSetReminder.Image = Global.myCustomer.My.Resources.Resources.AlarmClock
        Me.ToolProductOptionSetReminder.Name = "ToolProductOptionSetReminder"
        Me.ToolProductOptionSetReminder.Text = "Set a reminder on the selection"
        '
        'ToolProductClear
        '
        Me.ToolProductClear.Image = Global.myCustomer.My.Resources.Resources.Trash
        Me.ToolProductClear.Name = "ToolProductClear"
        Me.ToolProductClear.Text = "Clear"
        Me.ToolProductClear.ToolTipText = "Delete all the records of the table"
        '
        'SplitContainerProduct
        '
        Me.SplitContainerProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerProduct.Name = "SplitContainerProduct"
        '
        'SplitContainerProduct.Panel1
        '
        Me.SplitContainerProduct.Panel1.Controls.Add(Me.SplitContainerProductMetric)
        '
        'SplitContainerProduct.Panel2
        '
        Me.SplitContainerProduct.Panel2.Controls.Add(Me.SplitContainerProductTable)
        Me.SplitContainerProduct.Size = New System.Drawing.Size(900, 540)
        Me.SplitContainerProduct.SplitterDistance = 220
        '
        'SplitContainerProductMetric
        '
        Me.SplitContainerProductMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerProductMetric.Name = "SplitContainerProductMetric"
        Me.SplitContainerProductMetric.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerProductMetric.Panel1
        '
        Me.SplitContainerProductMetric.Panel1.Controls.Add(Me.ListProductMetric)
        '
        'SplitContainerProductMetric.Panel2
        '
        Me.SplitContainerProductMetric.Panel2.Controls.Add(Me.ChartProduct)
        Me.SplitContainerProductMetric.Size = New System.Drawing.Size(220, 540)
        Me.SplitContainerProductMetric.SplitterDistance = 300
        '
        'ColumnMetricLabelProduct
        '
        Me.ColumnMetricLabelProduct.Text = "Metric"
        Me.ColumnMetricLabelProduct.Width = 150
        '
        'ColumnMetricValueProduct
        '
        Me.ColumnMetricValueProduct.Text = "Value"
        Me.ColumnMetricValueProduct.Width = 60
        '
        'ListProductMetric
        '
        ListViewGroup17.Name = "GroupProductGlobal"
        ListViewGroup18.Name = "GroupProductRank"
        ListViewGroup19.Name = "GroupProductCreated"
        ListViewGroup20.Name = "GroupProductChanged"
        Me.ListProductMetric.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnMetricLabelProduct, Me.ColumnMetricValueProduct})
        Me.ListProductMetric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListProductMetric.FullRowSelect = True
        Me.ListProductMetric.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup17, ListViewGroup18, ListViewGroup19, ListViewGroup20})
        Me.ListProductMetric.Name = "ListProductMetric"
        Me.ListProductMetric.View = System.Windows.Forms.View.Details
        '
        'ChartProduct
        '
        ChartArea5.Name = "ChartAreaProduct"
        Me.ChartProduct.ChartAreas.Add(ChartArea5)
        Me.ChartProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartProduct.Name = "ChartProduct"
        Series5.ChartArea = "ChartAreaProduct"
        Series5.Name = "SeriesProduct"
        Me.ChartProduct.Series.Add(Series5)
        Title5.Name = "TitleProduct"
        Title5.Text = "Products"
        Me.ChartProduct.Titles.Add(Title5)
        '
        'SplitContainerProductTable
        '
        Me.SplitContainerProductTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerProductTable.Name = "SplitContainerProductTable"
        '
        'SplitContainerProductTable.Panel1
        '
        Me.SplitContainerProductTable.Panel1.Controls.Add(Me.ListCategoryProduct)
        '
        'SplitContainerProductTable.Panel2
        '
        Me.SplitContainerProductTable.Panel2.Controls.Add(Me.SplitContainerProductData)
        Me.SplitContainerProductTable.Size = New System.Drawing.Size(676, 540)
        Me.SplitContainerProductTable.SplitterDistance = 150
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Categories"
        Me.ColumnHeader12.Width = 140
        '
        'ListCategoryProduct
        '
        Me.ListCategoryProduct.CheckBoxes = True
        Me.ListCategoryProduct.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12})
        Me.ListCategoryProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCategoryProduct.Name = "ListCategoryProduct"
        Me.ListCategoryProduct.View = System.Windows.Forms.View.Details
        '
        'SplitContainerProductData
        '
        Me.SplitContainerProductData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerProductData.Name = "SplitContainerProductData"
        Me.SplitContainerProductData.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerProductData.Panel1
        '
        Me.SplitContainerProductData.Panel1.Controls.Add(Me.DataGridProduct)
        '
        'SplitContainerProductData.Panel2
        '
        Me.SplitContainerProductData.Panel2.Controls.Add(Me.BrowserProduct)
        Me.SplitContainerProductData.Size = New System.Drawing.Size(522, 540)
        Me.SplitContainerProductData.SplitterDistance = 340
        '
        'DataGridProduct
        '
        Me.DataGridProduct.AllowUserToAddRows = False
        Me.DataGridProduct.AllowUserToDeleteRows = False
        Me.DataGridProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridProduct.Name = "DataGridProduct"
        Me.DataGridProduct.ReadOnly = True
        Me.DataGridProduct.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'BrowserProduct
        '
        Me.BrowserProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BrowserProduct.Name = "BrowserProduct"
        '
        'BrowserAdv
        '
        Me.BrowserAdv.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BrowserAdv.Name = "BrowserAdv"
        Me.BrowserAdv.Size = New System.Drawing.Size(250, 90)
        '
        'AddressBookForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 650)
        Me.Controls.Add(Me.MainContainerForm)
        Me.Controls.Add(Me.StatusApplication)
        Me.Controls.Add(Me.MenuApplication)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuApplication
        Me.Name = "AddressBookForm"
        Me.Text = "Address Book"
        Me.MenuApplication.ResumeLayout(False)
        Me.MenuApplication.PerformLayout()
        Me.StatusApplication.ResumeLayout(False)
        Me.StatusApplication.PerformLayout()
        Me.ContentPanel.ResumeLayout(False)
        Me.LeftToolStripPanel.ResumeLayout(False)
        Me.LeftToolStripPanel.PerformLayout()
        Me.TopToolStripPanel.ResumeLayout(False)
        Me.TopToolStripPanel.PerformLayout()
        Me.MainContainerForm.ResumeLayout(False)
        Me.MainContainerForm.PerformLayout()
        Me.ButtonListApplication.ResumeLayout(False)
        Me.ButtonListApplication.PerformLayout()
        Me.ToolBarDatabase.ResumeLayout(False)
        Me.ToolBarDatabase.PerformLayout()
        Me.TabDatabase.ResumeLayout(False)
        Me.TabPageContact.ResumeLayout(False)
        Me.TabPageContact.PerformLayout()
        Me.ToolContact.ResumeLayout(False)
        Me.ToolContact.PerformLayout()
        Me.SplitContainerContact.Panel1.ResumeLayout(False)
        Me.SplitContainerContact.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerContact.ResumeLayout(False)
        Me.SplitContainerContactMetric.Panel1.ResumeLayout(False)
        Me.SplitContainerContactMetric.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerContactMetric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerContactMetric.ResumeLayout(False)
        Me.SplitContainerContactTable.Panel1.ResumeLayout(False)
        Me.SplitContainerContactTable.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerContactTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerContactTable.ResumeLayout(False)
        Me.SplitContainerContactData.Panel1.ResumeLayout(False)
        Me.SplitContainerContactData.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerContactData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerContactData.ResumeLayout(False)
        CType(Me.DataGridContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageCompany.ResumeLayout(False)
        Me.TabPageCompany.PerformLayout()
        Me.ToolCompany.ResumeLayout(False)
        Me.ToolCompany.PerformLayout()
        Me.SplitContainerCompany.Panel1.ResumeLayout(False)
        Me.SplitContainerCompany.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerCompany, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerCompany.ResumeLayout(False)
        Me.SplitContainerCompanyMetric.Panel1.ResumeLayout(False)
        Me.SplitContainerCompanyMetric.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerCompanyMetric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerCompanyMetric.ResumeLayout(False)
        Me.SplitContainerCompanyTable.Panel1.ResumeLayout(False)
        Me.SplitContainerCompanyTable.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerCompanyTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerCompanyTable.ResumeLayout(False)
        Me.SplitContainerCompanyData.Panel1.ResumeLayout(False)
        Me.SplitContainerCompanyData.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerCompanyData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerCompanyData.ResumeLayout(False)
        CType(Me.DataGridCompany, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageInvoice.ResumeLayout(False)
        Me.TabPageInvoice.PerformLayout()
        Me.ToolInvoice.ResumeLayout(False)
        Me.ToolInvoice.PerformLayout()
        Me.SplitContainerInvoice.Panel1.ResumeLayout(False)
        Me.SplitContainerInvoice.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerInvoice.ResumeLayout(False)
        Me.SplitContainerInvoiceMetric.Panel1.ResumeLayout(False)
        Me.SplitContainerInvoiceMetric.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerInvoiceMetric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerInvoiceMetric.ResumeLayout(False)
        Me.SplitContainerInvoiceTable.Panel1.ResumeLayout(False)
        Me.SplitContainerInvoiceTable.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerInvoiceTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerInvoiceTable.ResumeLayout(False)
        Me.SplitContainerInvoiceData.Panel1.ResumeLayout(False)
        Me.SplitContainerInvoiceData.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerInvoiceData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerInvoiceData.ResumeLayout(False)
        CType(Me.DataGridInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageProspect.ResumeLayout(False)
        Me.TabPageProspect.PerformLayout()
        Me.ToolProspect.ResumeLayout(False)
        Me.ToolProspect.PerformLayout()
        Me.SplitContainerProspect.Panel1.ResumeLayout(False)
        Me.SplitContainerProspect.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerProspect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerProspect.ResumeLayout(False)
        Me.SplitContainerProspectMetric.Panel1.ResumeLayout(False)
        Me.SplitContainerProspectMetric.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerProspectMetric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerProspectMetric.ResumeLayout(False)
        Me.SplitContainerProspectTable.Panel1.ResumeLayout(False)
        Me.SplitContainerProspectTable.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerProspectTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerProspectTable.ResumeLayout(False)
        CType(Me.DataGridProspect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageProduct.ResumeLayout(False)
        Me.TabPageProduct.PerformLayout()
        Me.ToolProduct.ResumeLayout(False)
        Me.ToolProduct.PerformLayout()
        Me.SplitContainerProduct.Panel1.ResumeLayout(False)
        Me.SplitContainerProduct.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerProduct.ResumeLayout(False)
        Me.SplitContainerProductMetric.Panel1.ResumeLayout(False)
        Me.SplitContainerProductMetric.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerProductMetric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerProductMetric.ResumeLayout(False)
        Me.SplitContainerProductTable.Panel1.ResumeLayout(False)
        Me.SplitContainerProductTable.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerProductTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerProductTable.ResumeLayout(False)
        Me.SplitContainerProductData.Panel1.ResumeLayout(False)
        Me.SplitContainerProductData.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerProductData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerProductData.ResumeLayout(False)
        CType(Me.DataGridProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonListApplication As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolApplicationNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolApplicationOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuApplication As System.Windows.Forms.MenuStrip
    Friend WithEvents BaseMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaseMenuItemNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaseMenuItemSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BaseMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaseMenuItemClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaseMenuItemSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BaseMenuItemQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusApplication As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolApplicationQuit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolApplicationSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrowserContact As System.Windows.Forms.WebBrowser
    Friend WithEvents DataGridContact As System.Windows.Forms.DataGridView

    Friend WithEvents ChartCompany As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ListCompanyMetric As System.Windows.Forms.ListView
    Friend WithEvents ToolCompany As System.Windows.Forms.ToolStrip

    Friend WithEvents ToolCompanyAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolCompanyChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolCompanyDuplicate As System.Windows.Forms.ToolStripButton

    Friend WithEvents ToolCompanySeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolCompanyDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolCompanySeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolCompanyPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolCompanySeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrowserCompany As System.Windows.Forms.WebBrowser
    Friend WithEvents DataGridCompany As System.Windows.Forms.DataGridView

    Friend WithEvents BaseMenuItemZipCod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BaseMenuItemSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolCompanySeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BaseMenuItemProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents ColumnMetricLabelCompany As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnMetricValueCompany As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainerCompany As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerCompanyMetric As System.Windows.Forms.SplitContainer

    Friend WithEvents DisplayMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayMenuMetric As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayMenuMetricsList As System.Windows.Forms.ToolStripMenuItem
End Class
