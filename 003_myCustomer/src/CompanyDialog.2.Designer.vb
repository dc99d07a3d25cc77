Partial Class CompanyDialog
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Friend WithEvents TextEmail As System.Windows.Forms.LinkLabel
	Friend WithEvents ButtonEmailEditLink As System.Windows.Forms.Button
	Friend WithEvents ButtonEmailClearLink As System.Windows.Forms.Button
	Friend WithEvents LabelEmail As System.Windows.Forms.Label
	Friend WithEvents LabelLink As System.Windows.Forms.Label
	Friend WithEvents ComboLink As System.Windows.Forms.ComboBox
	Friend WithEvents ButtonLinkDelete As System.Windows.Forms.Button
	Friend WithEvents ButtonLinkOpen As System.Windows.Forms.Button
	Friend WithEvents ButtonLinkEdit As System.Windows.Forms.Button
	Friend WithEvents ButtonLinkNew As System.Windows.Forms.Button
	Friend WithEvents PanelDetail As System.Windows.Forms.Panel
	Friend WithEvents TabCompany As ControlTabLess.TabLessControl
	Friend WithEvents TabIdentity As System.Windows.Forms.TabPage
	Friend WithEvents TabHistory As System.Windows.Forms.TabPage
	Friend WithEvents ToolAction As System.Windows.Forms.ToolStrip
	Friend WithEvents ToolLabelAction As System.Windows.Forms.ToolStripLabel
	Friend WithEvents ToolActionAdd As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolActionChange As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolActionDelete As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolSeparatorAction1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolActionClear As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolActionExport As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolActionImport As System.Windows.Forms.ToolStripButton
	Friend WithEvents DataGridHistory As System.Windows.Forms.DataGridView
	Friend WithEvents ToolBarCommand As System.Windows.Forms.ToolStrip
	Friend WithEvents ButtonIdentity As System.Windows.Forms.ToolStripButton
	Friend WithEvents ButtonHistory As System.Windows.Forms.ToolStripButton
	Friend WithEvents Cancel_Button As System.Windows.Forms.ToolStripButton
	Friend WithEvents OK_Button As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolBarCommandSeparator As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents TabDetail As System.Windows.Forms.TabPage
	Friend WithEvents DataGridCustom As System.Windows.Forms.DataGridView
	Friend WithEvents ToolBarCustom As System.Windows.Forms.ToolStrip
	Friend WithEvents LabelCustom As System.Windows.Forms.ToolStripLabel
	Friend WithEvents ButtonCustomClear As System.Windows.Forms.ToolStripButton
	Friend WithEvents ButtonCustomExport As System.Windows.Forms.ToolStripButton
	Friend WithEvents ButtonCustomImport As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolBarCustomSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ButtonCustomDefaultValue As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolBarNotes As System.Windows.Forms.ToolStrip
	Friend WithEvents LabelNotes As System.Windows.Forms.ToolStripLabel
	Friend WithEvents ButtonNotesDate As System.Windows.Forms.ToolStripButton
	Friend WithEvents ButtonNotesFile As System.Windows.Forms.ToolStripButton
	Friend WithEvents TextNotes As System.Windows.Forms.TextBox
#End Region
End Class
