' Declares part of a Windows Forms dialog. It holds the toolbar, grid and status-bar controls for
' colleague, history, custom-field, phone and invoice views. It also keeps per-dialog database
' objects for contacts, zip codes, companies, invoices and products. A single mouse-up handler
' serves three split buttons and passes each click on to a shared drop-down helper.
Imports Thought.vCards
Imports LibraryTool.FileSystemUtils
Imports System.Data.SQLite
Imports LibraryTool.ImageUtils
Imports LibraryTool.MapUtils
Imports LibraryTool.ClassMapCompany
Imports LibraryGlobal.ExternalLinkMgnt
Imports System.ComponentModel
Imports System.Data.OleDb
Imports LibraryTool.Snippets
Imports LibraryGlobal

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CompanyDialog
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets a Handles clause bind to these controls. The count fields are
    ''' ToolStripLabels, so they only show text that code sets and accept no input.
    ''' </summary>
    Friend WithEvents ButtonExportVCard As ToolStripMenuItem
    Friend WithEvents ToolColleagueImport As ToolStripButton
    Friend WithEvents ToolColleagueCount As ToolStripLabel
    Friend WithEvents ToolHistoryCount As ToolStripLabel
    Friend WithEvents ToolCustomCount As ToolStripLabel
    Friend WithEvents ToolPhoneCount As ToolStripLabel
    Friend WithEvents TabInvoice As TabPage
    Friend WithEvents ButtonInvoice As ToolStripButton
    Friend WithEvents DataGridInvoice As DataGridView
    Friend WithEvents ToolBarInvoice As ToolStrip
    Friend WithEvents ToolInvoiceLabel As ToolStripLabel
    Friend WithEvents ToolInvoiceCount As ToolStripLabel
    Friend WithEvents ToolInvoiceTypeList As ToolStripComboBox
    Friend WithEvents ToolInvoiceExport As ToolStripButton
    Friend WithEvents ToolInvoiceSeparator1 As ToolStripSeparator
    Friend WithEvents ToolInvoiceAdd As ToolStripButton
    Friend WithEvents StatusInfobar As StatusStrip
    Friend WithEvents StatusInfoErrorButton As ToolStripStatusLabel
    Friend WithEvents StatusInfoLabel As ToolStripLabel
    Friend WithEvents HistoryID As DataGridViewTextBoxColumn
    Friend WithEvents ColActionDate As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The status column is a combo box column, so each cell value must match one of its item
    ''' values; otherwise the grid raises DataError when painting that row.
    ''' </summary>
    Friend WithEvents ColActionStatus As DataGridViewComboBoxColumn
    Friend WithEvents ColActionInfo As DataGridViewTextBoxColumn
    Friend WithEvents ToolCustomDefaultLabel As ToolStripButton
    Friend WithEvents ColCustomLabel As DataGridViewTextBoxColumn
    Friend WithEvents ColCustomInfo As DataGridViewTextBoxColumn

#Region "Models manage"

#Region "Private fields, class"
    'Contact currently edited 

    'Category manage 

    Private _myAddressBook As AddressBookManager

    Private _theCustomers As ClassContactMgnt.ClassContactDB

    Private _theZipData As ZipCodeMgnt.ClassZipCodeDB
    Private _theCompanies As CompanyMgnt.ClassCompanyDB

    Private _theInvoices As InvoiceMgnt.ClassInvoiceDB
    Private _theProducts As ClassProductMgnt.ClassProductDB

    Private _customValueList As Dictionary(Of String, Boolean)
    ' Contains value for each custom char
    ' False -> normal value, true => value link to record insert in table
    'Transform record column to  outlook contact values

    Private _askBillExchange As String

#End Region

#End Region

    ' A split button's arrow off the bar's first row opens its menu under Mono too.
    Private Sub SplitButton_MouseUp(sender As Object, e As MouseEventArgs) Handles ButtonImport.MouseUp, ButtonExport.MouseUp, OutlookLinked.MouseUp
        ' DirectCast throws InvalidCastException unless every control in the Handles list is a
        ' ToolStripSplitButton. The mouse arguments go along so the helper can use where the click
        ' landed.
        ShowDropDownFromArrow(DirectCast(sender, ToolStripSplitButton), e)
    End Sub

End Class
