Imports System.ComponentModel
Imports System.Windows.Forms

Partial Class AddressBookForm
    Inherits System.Windows.Forms.Form

#Region "Designer"

    Private WithEvents SplitContainerContactMetric As System.Windows.Forms.SplitContainer
    Private WithEvents SplitContainerContactTable As System.Windows.Forms.SplitContainer

    Friend WithEvents ToolContactSplit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolContactSeparator6 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents ToolCompanySplit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolCompanySeparator6 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents ToolInvoiceSplit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolInvoiceSeparator6 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents ToolProspectSplit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProspectSeparator6 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents ToolProductSplit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProductSeparator6 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents BaseMenuImportSeparator1 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents BaseMenuItemImportOutlook As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents BaseMenuImportSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolInvoiceOptionChooseCategory As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolProductOptionChooseCategory As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolProductExport As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolProductExportXml As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolProductDisplayWeb As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolProductOptionHidePrivate As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolInvoiceExport As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolInvoiceExportXml As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents SplitContainerProductData As System.Windows.Forms.SplitContainer

    Friend WithEvents ToolProductSearchTags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolProductStatistic As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolContactSearchTags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolCompanySearchTags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolApplicationSeparator3 As ToolStripSeparator
    Friend WithEvents ButtonStatusProgress As ToolStripProgressBar
    Friend WithEvents BaseMenuItemOutlookSync As ToolStripMenuItem
    Friend WithEvents ToolApplicationOutlookSync As ToolStripButton
    Friend WithEvents ToolContactExportVCard As ToolStripMenuItem
    Friend WithEvents ToolCompanyExportVCard As ToolStripMenuItem
    Friend WithEvents ToolContactSearchSeparator1 As ToolStripSeparator
    Friend WithEvents ToolCompanySearchSeparator1 As ToolStripSeparator
    Friend WithEvents ToolContactSearchDuplicate As ToolStripMenuItem
    Friend WithEvents ToolCompanySearchDuplicates As ToolStripMenuItem
    Friend WithEvents ToolApplicationRelease As ToolStripButton
    Friend WithEvents ToolApplicationSeparator4 As ToolStripSeparator
    Friend WithEvents HelpMenuItemInternetYouTube As ToolStripMenuItem
    Friend WithEvents HelpMenuItemInternetTwitter As ToolStripMenuItem
    Friend WithEvents HelpMenuItemInternetSeparator2 As ToolStripSeparator
    Friend WithEvents ToolContactSeparator7 As ToolStripSeparator
#End Region

End Class
