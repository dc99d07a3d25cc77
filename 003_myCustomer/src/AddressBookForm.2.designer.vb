Partial Class AddressBookForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents DisplayMenuGraphOverview As ToolStripMenuItem
    Friend WithEvents BaseMenuItemImport As ToolStripMenuItem
    Friend WithEvents BaseMenuItemExport As ToolStripMenuItem
    Friend WithEvents BaseMenuItemSeparator5 As ToolStripSeparator
    Friend WithEvents FileMenuSepRecentFile As ToolStripSeparator
    Friend WithEvents BaseMenuItemImportCSVorTSV As ToolStripMenuItem
    Friend WithEvents ListContactMetric As ListView
    Friend WithEvents ColumnMetricLabelContact As ColumnHeader
    Friend WithEvents ColumnMetricValueContact As ColumnHeader
    Friend WithEvents ChartContact As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents SplitContainerInvoice As SplitContainer
    Friend WithEvents SplitContainerInvoiceMetric As SplitContainer
    Friend WithEvents ListInvoiceMetric As ListView
    Friend WithEvents ColumnMetricLabelInvoice As ColumnHeader
    Friend WithEvents ColumnMetricValueInvoice As ColumnHeader
    Friend WithEvents ChartInvoice As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents DataGridInvoice As DataGridView
    Friend WithEvents ToolInvoice As ToolStrip
    Friend WithEvents ToolInvoiceAdd As ToolStripButton
    Friend WithEvents ToolInvoiceChange As ToolStripButton
    Friend WithEvents ToolInvoiceDelete As ToolStripButton
    Friend WithEvents ToolInvoiceSeparator1 As ToolStripSeparator
    Friend WithEvents ToolInvoiceClear As ToolStripButton
    Friend WithEvents ToolInvoiceSeparator2 As ToolStripSeparator
    Friend WithEvents BrowserInvoice As WebBrowser
    Friend WithEvents ToolContact As ToolStrip
    Friend WithEvents ToolContactAdd As ToolStripButton
    Friend WithEvents ToolContactChange As ToolStripButton
    Friend WithEvents ToolContactDuplicate As ToolStripButton
    Friend WithEvents ToolContactSeparator1 As ToolStripSeparator
    Friend WithEvents ToolContactDelete As ToolStripButton
    Friend WithEvents ToolContactSeparator2 As ToolStripSeparator
    Friend WithEvents ToolContactPrint As ToolStripButton
    Friend WithEvents ToolContactSeparator3 As ToolStripSeparator
    Friend WithEvents ToolContactSeparator4 As ToolStripSeparator
    Friend WithEvents ToolApplicationClose As ToolStripButton
    Friend WithEvents ToolApplicationSeparator2 As ToolStripSeparator
    Friend WithEvents BaseMenuItemSeparator2 As ToolStripSeparator
    Friend WithEvents BaseMenuItemDelete As ToolStripMenuItem
    Friend WithEvents ToolInvoicePrint As ToolStripButton
    Friend WithEvents ToolInvoiceSeparator3 As ToolStripSeparator
    Friend WithEvents ToolInvoiceSeparator4 As ToolStripSeparator
    Friend WithEvents ToolInvoiceDuplicate As ToolStripButton
    Friend WithEvents ToolCompanyClear As ToolStripButton
End Class
