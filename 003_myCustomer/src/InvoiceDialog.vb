' Declares part of a designer-marked partial form class: toolbar buttons and a separator, a group
' box, an image list, delivery tax fields, grid columns, a fixed text constant and three
' form-level DataSets.
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports LibraryTool.ToolTabFile
Imports LibraryTool.ToolDateTime
Imports LibraryTool.ToolText
Imports myCustomer.CategoryDialog.CLabelDefault
Imports LibraryHTTP.ToolApiKey
Imports LibraryHTTP.ApiInsee

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InvoiceDialog
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls declared WithEvents let methods bind to their events through Handles clauses, and
    ''' assigning a new control to the field moves those bindings to it.
    ''' </summary>
    Friend WithEvents ButtonSetDefault As ToolStripButton
    Friend WithEvents ToolSeparatorProductService5 As ToolStripSeparator
    Friend WithEvents ToolProductServiceSetDefault As ToolStripButton
    Friend WithEvents GroupOtherCost As GroupBox
    Friend WithEvents ButtonRecipientEmail As ToolStripButton
    Friend WithEvents ButtonDelivryEmail As ToolStripButton
    Friend WithEvents ButtonShipperEmail As ToolStripButton
    Friend WithEvents ImageListTab As ImageList
    Friend WithEvents TextDelivryAmountTax As TextBox
    Friend WithEvents TextDelivryTaxLabel As TextBox
    Friend WithEvents CheckDelivryTax As CheckBox
    Friend WithEvents TextDelivryTaxPercent As TextBox
    Friend WithEvents ColCustomLabel As DataGridViewTextBoxColumn
    Friend WithEvents ColCustomInfo As DataGridViewTextBoxColumn

    Private Const InfoLabel As String = "InvoiceDlg"

    ''' <summary>
    ''' Nothing is assigned here, so each DataSet stays Nothing until code in the class sets it.
    ''' </summary>
    Private contactsDataSet As DataSet
    Private companiesDataSet As DataSet
    Private productsDataSet As DataSet

End Class
