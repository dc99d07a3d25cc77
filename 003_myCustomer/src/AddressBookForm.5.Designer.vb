Partial Class AddressBookForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents HelpMenuItemInternetVersion As ToolStripMenuItem
    Friend WithEvents HelpMenuItemInternetWeb As ToolStripMenuItem
    Friend WithEvents HelpMenuSeparator1 As ToolStripSeparator
    Friend WithEvents HelpMenuItemInternetBuy As ToolStripMenuItem
    Friend WithEvents HelpMenuItemInternetSeparator1 As ToolStripSeparator
    Friend WithEvents HelpMenuManual As ToolStripMenuItem
    Friend WithEvents ToolApplicationHelp As ToolStripButton
    Friend WithEvents ButtonStatusTrace As ToolStripDropDownButton
    Friend WithEvents ButtonStatusOpenLastFile As ToolStripMenuItem
    Friend WithEvents ButtonStatusMyDocuments As ToolStripMenuItem
    Friend WithEvents ButtonStatusOptionSeparator1 As ToolStripSeparator
    Friend WithEvents ButtonStatusTraceDisplay As ToolStripMenuItem
    Friend WithEvents ButtonStatusOptionSeparator2 As ToolStripSeparator
    Friend WithEvents ButtonStatusBrowser As ToolStripMenuItem
    Friend WithEvents ButtonStatusCheckRelease As ToolStripMenuItem
    Friend WithEvents ButtonStatusOptionsDisplay As ToolStripMenuItem
    Friend WithEvents BaseMenuItemExportCSVorTSV As ToolStripMenuItem
    Friend WithEvents ToolContactOptionHidePrivate As ToolStripMenuItem
    Friend WithEvents ToolCompanyOptionHidePrivate As ToolStripMenuItem
    Friend WithEvents BaseMenuItemImportCAM As ToolStripMenuItem
    Friend WithEvents BrowserAdv As WebBrowser
    Friend WithEvents ToolButtonQuit As ToolStripButton
    Friend WithEvents HelpMenuLicense As ToolStripMenuItem
    Friend WithEvents HelpMenuSeparator2 As ToolStripSeparator
    Friend WithEvents HelpMenuLicenceAdvert As ToolStripMenuItem
    Friend WithEvents ToolContactSearch As ToolStripSplitButton
    Friend WithEvents ToolContactSearchAdvanced As ToolStripMenuItem
    Friend WithEvents ToolContactSearchExtended As ToolStripMenuItem
    Friend WithEvents ToolContactOptionSeparator1 As ToolStripSeparator
    Friend WithEvents ToolContactOptionSeparator2 As ToolStripSeparator
    Friend WithEvents ToolCompanySearch As ToolStripSplitButton
    Friend WithEvents ToolCompanySearchAdvanced As ToolStripMenuItem
    Friend WithEvents ToolCompanySearchExtended As ToolStripMenuItem
    Friend WithEvents ToolCompanyOptionSeparator1 As ToolStripSeparator
    Friend WithEvents ToolCompanyOptionSeparator2 As ToolStripSeparator
    Friend WithEvents ToolInvoiceSearch As ToolStripSplitButton
    Friend WithEvents ToolInvoiceSearchAdvanced As ToolStripMenuItem
    Friend WithEvents ToolInvoiceSearchExtended As ToolStripMenuItem
    Friend WithEvents ToolInvoiceOptionSeparator1 As ToolStripSeparator
    Friend WithEvents ToolInvoiceOptionSeparator2 As ToolStripSeparator
    Friend WithEvents ToolInvoiceOptionHidePrivate As ToolStripMenuItem
    Friend WithEvents BaseMenuItemSearch As ToolStripMenuItem
    Friend WithEvents ToolProspectSearch As ToolStripSplitButton
    Friend WithEvents ToolProspectSearchAdvanced As ToolStripMenuItem
End Class
