Partial Class AddressBookForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolProspectSearchExtended As ToolStripMenuItem
    Friend WithEvents ToolProspectOptionSeparator1 As ToolStripSeparator
    Friend WithEvents ToolProspectOptionSeparator2 As ToolStripSeparator
    Friend WithEvents ToolProspectOptionHidePrivate As ToolStripMenuItem
    Friend WithEvents ToolProspectDisplayWeb As ToolStripButton
    Friend WithEvents ToolInvoiceDisplayWeb As ToolStripButton
    Friend WithEvents BaseMenuItemSeparator7 As ToolStripSeparator
    Friend WithEvents BaseMenuItemZipCodUpdate As ToolStripMenuItem
    Friend WithEvents ToolContactStatistic As ToolStripButton
    Friend WithEvents ToolContactSeparator5 As ToolStripSeparator
    Friend WithEvents ToolCompanyStatistic As ToolStripButton
    Friend WithEvents ToolCompanySeparator5 As ToolStripSeparator
    Friend WithEvents ToolContactEmail As ToolStripSplitButton
    Friend WithEvents ToolContactEmailEmail As ToolStripMenuItem
    Friend WithEvents ToolContactEmailEmailing As ToolStripMenuItem
    Friend WithEvents ToolCompanyEmail As ToolStripSplitButton
    Friend WithEvents ToolCompanyEmailEmail As ToolStripMenuItem
    Friend WithEvents ToolCompanyEmailEmailing As ToolStripMenuItem
    Friend WithEvents ToolCompanyEmailSeparator1 As ToolStripSeparator
    Friend WithEvents ToolCompanyEmailCopy As ToolStripMenuItem
    Friend WithEvents ToolContactEmailSeparator1 As ToolStripSeparator
    Friend WithEvents ToolContactEmailCopy As ToolStripMenuItem
    Friend WithEvents ToolContactOptionUnselectCategory As ToolStripMenuItem
    Friend WithEvents ToolCompanyOptionUnselectCategory As ToolStripMenuItem
    Friend WithEvents ToolInvoiceOptionUnselectCategory As ToolStripMenuItem
    Friend WithEvents ToolProspectOptionUnselectCategory As ToolStripMenuItem
    Friend WithEvents HelpMenuLicenseTest As ToolStripMenuItem
    Friend WithEvents HelpMenuOpinion As ToolStripMenuItem
    Friend WithEvents ToolContactOptionChooseCategory As ToolStripMenuItem
    Friend WithEvents ToolCompanyOptionChooseCategory As ToolStripMenuItem
    Friend WithEvents BaseMenuItemSearchNetwork As ToolStripMenuItem
    Friend WithEvents BaseMenuItemSeparator6 As ToolStripSeparator
    Friend WithEvents ToolInvoiceSeparator5 As ToolStripSeparator
    Friend WithEvents ToolProspectSeparator5 As ToolStripSeparator
    Friend WithEvents ToolContactExport As ToolStripSplitButton
    Friend WithEvents ToolContactExportXml As ToolStripMenuItem
    Friend WithEvents ToolCompanyExport As ToolStripSplitButton
    Friend WithEvents ToolCompanyExportXml As ToolStripMenuItem
    Friend WithEvents BaseMenuItemImportXml As ToolStripMenuItem
    Friend WithEvents ToolButtonProduct As ToolStripButton
    Friend WithEvents TabPageProduct As TabPage
    Friend WithEvents SplitContainerProduct As SplitContainer
End Class
