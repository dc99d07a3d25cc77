Partial Class AddressBookForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolContactClear As ToolStripButton
    Friend WithEvents SplitContainerProspect As SplitContainer
    Friend WithEvents SplitContainerProspectMetric As SplitContainer
    Friend WithEvents ListProspectMetric As ListView
    Friend WithEvents ColumnMetricLabelProspect As ColumnHeader
    Friend WithEvents ColumnMetricValueProspect As ColumnHeader
    Friend WithEvents ChartProspect As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents BrowserProspect As WebBrowser
    Friend WithEvents DataGridProspect As DataGridView
    Friend WithEvents ToolProspect As ToolStrip
    Friend WithEvents ToolProspectAdd As ToolStripButton
    Friend WithEvents ToolProspectChange As ToolStripButton
    Friend WithEvents ToolProspectDuplicate As ToolStripButton
    Friend WithEvents ToolProspectSeparator1 As ToolStripSeparator
    Friend WithEvents ToolProspectDelete As ToolStripButton
    Friend WithEvents ToolProspectClear As ToolStripButton
    Friend WithEvents ToolProspectSeparator2 As ToolStripSeparator
    Friend WithEvents ToolProspectPrint As ToolStripButton
    Friend WithEvents ToolProspectSeparator3 As ToolStripSeparator
    Friend WithEvents ToolProspectExport As ToolStripButton
    Friend WithEvents ToolProspectSeparator4 As ToolStripSeparator
    Friend WithEvents FileMenuRecentFile1 As ToolStripMenuItem
    Friend WithEvents FileMenuRecentFile2 As ToolStripMenuItem
    Friend WithEvents FileMenuRecentFile3 As ToolStripMenuItem
    Friend WithEvents FileMenuRecentFile4 As ToolStripMenuItem
    Friend WithEvents FileMenuRecentFile5 As ToolStripMenuItem
    Friend WithEvents LabelStatusInfo As ToolStripStatusLabel
    Friend WithEvents TimerInstant As System.Windows.Forms.Timer
    Friend WithEvents ButtonStatusError As ToolStripStatusLabel
    Friend WithEvents ButtonStatusAlert As ToolStripDropDownButton
    Friend WithEvents LabelStatusDir As ToolStripStatusLabel
    Friend WithEvents BaseMenuItemExit As ToolStripMenuItem
    Friend WithEvents TabDatabase As ControlTabLess.TabLessControl
    Friend WithEvents TabPageContact As TabPage
    Friend WithEvents TabPageCompany As TabPage
    Friend WithEvents TabPageInvoice As TabPage
    Friend WithEvents TabPageProspect As TabPage
    Friend WithEvents ToolBarDatabase As ToolStrip
    Friend WithEvents ToolButtonContact As ToolStripButton
    Friend WithEvents ToolButtonCompany As ToolStripButton
    Friend WithEvents ToolButtonInvoice As ToolStripButton
    Friend WithEvents ToolButtonProspect As ToolStripButton
    Friend WithEvents MainContainerForm As ToolStripContainer
End Class
