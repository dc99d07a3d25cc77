Partial Class ContactDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents DateMariage As DateTimePicker
    Friend WithEvents DateCelebration As DateTimePicker
    Friend WithEvents CheckMariage As CheckBox
    Friend WithEvents CheckCelebration As CheckBox
    Friend WithEvents ToolTipLanguage As ToolTip
    Friend WithEvents DateDeath As DateTimePicker
    Friend WithEvents CheckDeath As CheckBox
    Friend WithEvents LabelCelebration As Label
    Friend WithEvents TextCelebration As TextBox
    Friend WithEvents DataGridHistory As DataGridView
    Friend WithEvents ToolAction As ToolStrip
    Friend WithEvents ToolLabelAction As ToolStripLabel
    Friend WithEvents ToolActionAdd As ToolStripButton
    Friend WithEvents ToolActionChange As ToolStripButton
    Friend WithEvents ToolActionDelete As ToolStripButton
    Friend WithEvents ToolSeparatorAction1 As ToolStripSeparator
    Friend WithEvents ToolActionClear As ToolStripButton
    Friend WithEvents ToolActionExport As ToolStripButton
    Friend WithEvents ToolActionImport As ToolStripButton
    Friend WithEvents ToolBarLink As ToolStrip
    Friend WithEvents ToolLabelLink As ToolStripLabel
    Friend WithEvents ToolLinkAdd As ToolStripButton
    Friend WithEvents ToolLinkChange As ToolStripButton
    Friend WithEvents ToolLinkDelete As ToolStripButton
    Friend WithEvents ToolBarLinkSeparator1 As ToolStripSeparator
    Friend WithEvents ToolLinkClear As ToolStripButton
    Friend WithEvents ToolLinkExport As ToolStripButton
    Friend WithEvents ToolLinkImport As ToolStripButton
    Friend WithEvents DataGridLink As DataGridView
    Friend WithEvents DataGridCustom As DataGridView
    Friend WithEvents ToolBarCustom As ToolStrip
    Friend WithEvents ToolCustomLabel As ToolStripLabel
    Friend WithEvents ToolCustomClear As ToolStripButton
    Friend WithEvents ToolCustomExport As ToolStripButton
    Friend WithEvents ToolCustomImport As ToolStripButton
    Friend WithEvents ToolBarName As ToolStrip
    Friend WithEvents TextFirstname As ToolStripTextBox
    Friend WithEvents TextLastname As ToolStripTextBox
    Friend WithEvents LabelDateCreate As ToolStripLabel
    Friend WithEvents LabelDateChange As ToolStripLabel
End Class
