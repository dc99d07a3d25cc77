Partial Class AddressBookForm
    Inherits System.Windows.Forms.Form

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
