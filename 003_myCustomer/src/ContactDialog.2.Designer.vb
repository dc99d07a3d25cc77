Partial Class ContactDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents AddressContainer As SplitContainer
    Friend WithEvents ButtonDisplayZipcod As Button
    Friend WithEvents ToolBarAddress As ToolStrip
    Friend WithEvents ToolAddressLabel As ToolStripLabel
    Friend WithEvents ToolAddressListType As ToolStripComboBox
    Friend WithEvents ToolAddressDelete As ToolStripButton
    Friend WithEvents LabelZipCode As Label
    Friend WithEvents LabelStreet As Label
    Friend WithEvents ComboCountry As ComboBox
    Friend WithEvents TextStreet As TextBox
    Friend WithEvents ComboState As ComboBox
    Friend WithEvents TextZipCode As TextBox
    Friend WithEvents LabelState As Label
    Friend WithEvents LabelCity As Label
    Friend WithEvents LabelCountry As Label
    Friend WithEvents TextCity As TextBox
    Friend WithEvents ButtonStar4 As Button
    Friend WithEvents ButtonStar3 As Button
    Friend WithEvents ButtonStar2 As Button
    Friend WithEvents ButtonStar1 As Button
    Friend WithEvents PictureLogo As PictureBox
    Friend WithEvents TextNotes As TextBox
    Friend WithEvents ToolBarNotes As ToolStrip
    Friend WithEvents ToolNotesLabel As ToolStripLabel
    Friend WithEvents ToolNotesDate As ToolStripButton
    Friend WithEvents ToolNotesFile As ToolStripButton
    Friend WithEvents CheckPersonal As CheckBox
    Friend WithEvents ComboNationality As ComboBox
    Friend WithEvents LabelNationality As Label
    Friend WithEvents TextSurname As TextBox
    Friend WithEvents LabelSurname As Label
    Friend WithEvents LabelSecondName As Label
    Friend WithEvents TextSecondName As TextBox
    Friend WithEvents ComboTitle As ToolStripComboBox
    Friend WithEvents ComboSuffixe As ToolStripComboBox
    Friend WithEvents ToolBarEmail As ToolStrip
    Friend WithEvents ToolEmailClear As ToolStripButton
    Friend WithEvents ToolEmailExport As ToolStripButton
    Friend WithEvents ToolEmailImport As ToolStripButton
    Friend WithEvents DataGridEmail As DataGridView

    Friend WithEvents ToolBarPhone As ToolStrip
    Friend WithEvents ToolPhoneClear As ToolStripButton
    Friend WithEvents ToolPhoneExport As ToolStripButton
    Friend WithEvents ToolPhoneImport As ToolStripButton
End Class
