Partial Class AddressBookProperties
    Inherits System.Windows.Forms.Form

    Friend WithEvents ButtonUpdateCompanyCategory As System.Windows.Forms.Button
    Friend WithEvents LabelInvoiceCategory As System.Windows.Forms.Label
    Friend WithEvents TextInvoiceCategory As System.Windows.Forms.TextBox
    Friend WithEvents ButtonUpdateInvoiceCategory As System.Windows.Forms.Button
    Friend WithEvents PropertyPasswordOn As System.Windows.Forms.CheckBox
    Friend WithEvents PropertyPasswordValue As System.Windows.Forms.TextBox
    Friend WithEvents LabelDirectoryData As System.Windows.Forms.TextBox
    Friend WithEvents PropertyBackupOn As System.Windows.Forms.CheckBox
    Friend WithEvents ToolBarBackup As System.Windows.Forms.ToolStrip
    Friend WithEvents BackupFolderText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ButtonBackupFolder As System.Windows.Forms.ToolStripButton

    Friend WithEvents PropertyPasswordValueVerif As System.Windows.Forms.TextBox
    Friend WithEvents LabelEdition As System.Windows.Forms.Label
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents LabelShareware As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonLinkContactCategory As System.Windows.Forms.Button
    Friend WithEvents ButtonLinkInvoiceCategory As System.Windows.Forms.Button
    Friend WithEvents ButtonLinkCompanyCategory As System.Windows.Forms.Button
    Friend WithEvents ImageListTabPage As System.Windows.Forms.ImageList
    Friend WithEvents SelectXslFile As System.Windows.Forms.RadioButton
    Friend WithEvents PanelXslFile As System.Windows.Forms.Panel
    Friend WithEvents PanelXslDir As System.Windows.Forms.Panel
    Friend WithEvents TextCompanyDirXsl As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelContactXslDir As System.Windows.Forms.Label
    Friend WithEvents LabelCompanyXslDir As System.Windows.Forms.Label
    Friend WithEvents ButtonSelectContactXslDir As System.Windows.Forms.Button
    Friend WithEvents TextInvoiceDirXsl As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonSelectCompanyXslDir As System.Windows.Forms.Button
    Friend WithEvents ButtonSelectInvoiceXslDir As System.Windows.Forms.Button
    Friend WithEvents TextContactDirXsl As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelInvoiceXslDir As System.Windows.Forms.Label
    Friend WithEvents SelectXslDir As System.Windows.Forms.RadioButton
    Friend WithEvents CheckAddCategory As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonHelpCategory As System.Windows.Forms.Button
    Friend WithEvents TextProductCategory As System.Windows.Forms.TextBox
    Friend WithEvents ButtonLinkProductCategory As System.Windows.Forms.Button
    Friend WithEvents ButtonUpdateProductCategory As System.Windows.Forms.Button
    Friend WithEvents LabelProductCategory As System.Windows.Forms.Label
    Friend WithEvents TextProductFileXsl As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonSelectProductXsl As System.Windows.Forms.Button
    Friend WithEvents LabelProductXsl As System.Windows.Forms.Label
    Friend WithEvents TextProductDirXsl As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonSelectProductXslDir As System.Windows.Forms.Button
    Friend WithEvents LabelProductXslDir As System.Windows.Forms.Label
    Friend WithEvents LabelHistoryStatus As System.Windows.Forms.Label
    Friend WithEvents ListViewHistoryStatus As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
End Class
