Partial Class AddressBookForm
  Inherits System.Windows.Forms.Form

  Friend WithEvents ToolCompanySeparator7 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents DisplayMenuCategoryContent As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DisplayMenuCategoryContentList As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents DisplayMenuCategoryContentSelection As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolProspectOptionChooseCategory As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolProductSearchSeparator1 As ToolStripSeparator
  Friend WithEvents ToolContactSplitCategory As ToolStripButton
  Friend WithEvents ToolCompanySplitCategory As ToolStripButton
  Friend WithEvents ToolInvoiceSplitCategory As ToolStripButton
  Friend WithEvents ToolProductSplitCategory As ToolStripButton
  Friend WithEvents ToolProspectSplitCategory As ToolStripButton
  Friend WithEvents ToolInvoiceExcel As ToolStripSplitButton
  Friend WithEvents ToolInvoiceExcelConfiguration As ToolStripMenuItem
  Friend WithEvents ToolInvoiceExcellSeperator1 As ToolStripSeparator
  Friend WithEvents ToolInvoiceExportExcel As ToolStripMenuItem
  Friend WithEvents ToolContactInvoice As ToolStripButton
  Friend WithEvents ToolCompanyInvoice As ToolStripButton
  Friend WithEvents ToolInvoiceStatistic As ToolStripButton
  Friend WithEvents BaseMenuItemExportSQLite As ToolStripMenuItem
  Friend WithEvents ToolContactPhone As ToolStripSplitButton
  Friend WithEvents ToolContactPhoneCampaign As ToolStripMenuItem
  Friend WithEvents ToolCompanyPhone As ToolStripSplitButton
  Friend WithEvents ToolCompanyPhoneCampaign As ToolStripMenuItem
  Friend WithEvents ToolContactPhoneSeparator1 As ToolStripSeparator
  Friend WithEvents ToolContactPhoneCopy As ToolStripMenuItem
  Friend WithEvents ToolCompanyPhoneSeparator1 As ToolStripSeparator
  Friend WithEvents ToolCompanyPhoneCopy As ToolStripMenuItem
  Friend WithEvents ToolContactOptionSeparator3 As ToolStripSeparator
  Friend WithEvents ToolContactOptionSetPrivate As ToolStripMenuItem
  Friend WithEvents ToolContactOptionSetReminder As ToolStripMenuItem
  Friend WithEvents ToolCompanyOptionSeparator3 As ToolStripSeparator
  Friend WithEvents ToolCompanyOptionSetPrivate As ToolStripMenuItem
  Friend WithEvents ToolCompanyOptionSetReminder As ToolStripMenuItem
  Friend WithEvents ToolInvoiceOptionSeparator3 As ToolStripSeparator
  Friend WithEvents ToolInvoiceOptionSetPrivate As ToolStripMenuItem
  Friend WithEvents ToolInvoiceOptionSetReminder As ToolStripMenuItem
  Friend WithEvents ToolproductOptionSeparator3 As ToolStripSeparator
  Friend WithEvents ToolProspectOptionSeparator3 As ToolStripSeparator
  Friend WithEvents ToolProspectOptionSetPrivate As ToolStripMenuItem
  Friend WithEvents ToolProspectOptionSetReminder As ToolStripMenuItem
  Friend WithEvents ToolProductOptionSetPrivate As ToolStripMenuItem
  Friend WithEvents ToolProductOptionSetReminder As ToolStripMenuItem
  Friend WithEvents ToolApplicationAdvert As ToolStripButton
End Class
