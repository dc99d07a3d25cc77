Imports LibraryGlobal
Imports System.Data.SqlClient
Imports LibraryHTTP
Imports LibraryOfficeConverter.MSOfficeConverter

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ContactDialog
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declares the controls of the contact dialog form: an invoice tab with its toolbar and grid,
    ''' per-tab count labels, a status bar, and the columns of the history and custom-field grids. A
    ''' shared MouseUp handler routes each of three split buttons to ShowDropDownFromArrow.
    ''' WithEvents on these fields lets Handles clauses attach event handlers to them.
    ''' </summary>
    Friend WithEvents ButtonExportVCard As ToolStripMenuItem
    Friend WithEvents ToolColleagueImport As ToolStripButton
    Friend WithEvents ButtonInvoice As ToolStripButton
    Friend WithEvents TabInvoice As System.Windows.Forms.TabPage
    Friend WithEvents ToolBarInvoice As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolInvoiceLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolInvoiceExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridInvoice As System.Windows.Forms.DataGridView
    Friend WithEvents ToolInvoiceCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolHistoryCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolLinkCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolColleagueCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolCustomCount As System.Windows.Forms.ToolStripLabel
    Friend WithEvents PanelDetailProfessional As Panel
    Friend WithEvents ToolInvoiceTypeList As ToolStripComboBox
    Friend WithEvents ToolInvoiceSeparator1 As ToolStripSeparator
    Friend WithEvents ToolInvoiceAdd As ToolStripButton
    Friend WithEvents StatusInfobar As StatusStrip
    Friend WithEvents StatusInfoErrorButton As ToolStripStatusLabel
    Friend WithEvents StatusInfoLabel As ToolStripLabel
    Friend WithEvents HistoryID As DataGridViewTextBoxColumn
    Friend WithEvents ColActionDate As DataGridViewTextBoxColumn
    ''' <summary>
    ''' A combo box column raises the grid's DataError event when a cell value is not among its
    ''' items, so each stored status must appear in the column's item list.
    ''' </summary>
    Friend WithEvents ColActionStatus As DataGridViewComboBoxColumn
    Friend WithEvents ColActionInfo As DataGridViewTextBoxColumn
    Friend WithEvents ToolCustomDefaultLabel As ToolStripButton
    Friend WithEvents ColCustomLabel As DataGridViewTextBoxColumn
    Friend WithEvents ColCustomInfo As DataGridViewTextBoxColumn

#Region "Class-member"

    ''' <summary>
    ''' Being a Const, this name is fixed at compile time and shared by every instance of the form.
    ''' </summary>
    Private Const InfoLabel As String = "ContactDialog"

    '+--------------------------------------+
    '| Private member                       |
    '+--------------------------------------+
    'Gestion de l'addressbook


#End Region

    ' A split button's arrow off the bar's first row opens its menu under Mono too.
    Private Sub SplitButton_MouseUp(sender As Object, e As MouseEventArgs) Handles ButtonImport.MouseUp, ButtonExport.MouseUp, OutlookLinked.MouseUp
        ' DirectCast needs each handled control to be a ToolStripSplitButton and throws
        ' InvalidCastException for any other sender type. The mouse arguments are passed on
        ' unchanged to the helper.
        ShowDropDownFromArrow(DirectCast(sender, ToolStripSplitButton), e)
    End Sub
End Class
