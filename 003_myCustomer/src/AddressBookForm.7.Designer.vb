Partial Class AddressBookForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents SplitContainerProductMetric As System.Windows.Forms.SplitContainer
    Friend WithEvents ListProductMetric As System.Windows.Forms.ListView
    Friend WithEvents ColumnMetricLabelProduct As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnMetricValueProduct As System.Windows.Forms.ColumnHeader
    Friend WithEvents ChartProduct As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents SplitContainerProductTable As System.Windows.Forms.SplitContainer
    Friend WithEvents ListCategoryProduct As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents DataGridProduct As System.Windows.Forms.DataGridView
    Friend WithEvents ToolProduct As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolProductLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolProductAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProductChange As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProductDuplicate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProductSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolProductDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProductClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProductSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolProductSearch As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolProductSearchAdvanced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolProductSearchExtended As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolProductSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolProductPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProductSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolProductSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolProductOption As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolProductOptionConfiguration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolProductOptionSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolProductOptionUnselectCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolProductOptionSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolProductCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BrowserProduct As System.Windows.Forms.WebBrowser
    Friend WithEvents BaseMenuItemRestaure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItemInternetBlog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainerCompanyData As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerInvoiceData As System.Windows.Forms.SplitContainer
    Private WithEvents SplitContainerContactData As System.Windows.Forms.SplitContainer
    Private WithEvents SplitContainerContact As System.Windows.Forms.SplitContainer
End Class
