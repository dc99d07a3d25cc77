Partial Class AddressBookForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolContactLabel As ToolStripLabel
    Friend WithEvents ToolCompanyLabel As ToolStripLabel
    Friend WithEvents ToolInvoiceLabel As ToolStripLabel
    Friend WithEvents ToolProspectLabel As ToolStripLabel
    Friend WithEvents DisplayMenuToolBar As ToolStripMenuItem
    Friend WithEvents DisplayMenuIconBar As ToolStripMenuItem
    Friend WithEvents DisplayMenuStatusBar As ToolStripMenuItem
    Friend WithEvents BottomToolStripPanel As ToolStripPanel
    Friend WithEvents TopToolStripPanel As ToolStripPanel
    Friend WithEvents RightToolStripPanel As ToolStripPanel
    Friend WithEvents LeftToolStripPanel As ToolStripPanel
    Friend WithEvents ContentPanel As ToolStripContentPanel
    Friend WithEvents ToolContactCount As ToolStripLabel
    Friend WithEvents ToolCompanyCount As ToolStripLabel
    Friend WithEvents ToolInvoiceCount As ToolStripLabel
    Friend WithEvents HelpMenu As ToolStripMenuItem
    Friend WithEvents HelpMenuAbout As ToolStripMenuItem
    Friend WithEvents ToolApplicationExit As ToolStripButton
    Friend WithEvents ToolApplicationProperties As ToolStripButton
    Friend WithEvents ToolProspectCount As ToolStripLabel
    Friend WithEvents SplitContainerProspectTable As SplitContainer
    Friend WithEvents SplitContainerCompanyTable As SplitContainer
    Friend WithEvents SplitContainerInvoiceTable As SplitContainer
    Friend WithEvents ListCategoryContact As ListView
    Friend WithEvents ColumnCategoryContact As ColumnHeader
    Friend WithEvents ListCategoryCompany As ListView
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ListCategoryInvoice As ListView
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ListCategoryProspect As ListView
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ToolContactOption As ToolStripSplitButton
    Friend WithEvents ToolContactOptionConfiguration As ToolStripMenuItem
    Friend WithEvents ToolCompanyConfiguration As ToolStripSplitButton
    Friend WithEvents ToolCompanyOptionConfiguration As ToolStripMenuItem
    Friend WithEvents ToolInvoiceConfiguration As ToolStripSplitButton
    Friend WithEvents ToolInvoiceOptionConfiguration As ToolStripMenuItem
    Friend WithEvents ToolProspectOption As ToolStripSplitButton
    Friend WithEvents ToolProspectOptionConfiguration As ToolStripMenuItem
    Friend WithEvents ToolContactDisplayWeb As ToolStripButton
    Friend WithEvents ToolCompanyDisplayWeb As ToolStripButton
    Friend WithEvents ToolApplicationAbout As ToolStripButton
    Friend WithEvents HelpMenuItemInternet As ToolStripMenuItem
End Class
