Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports LibraryGlobal
Imports LibraryOffice
Imports LibraryOfficeConverter
Imports LibrarySQLite
Imports LibraryTool
Imports myCustomer.MultiDictionnary
Imports Thought.vCards
Imports LibraryHTTP

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AddressBookForm
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the form can attach to this toolbar button
    ''' with a Handles clause; it is not bound to any handler in the code here.
    ''' </summary>
    Friend WithEvents ToolApplicationPay As System.Windows.Forms.ToolStripButton

#Region "Variable"
    ' Log


#End Region

    ' A split button's arrow off the bar's first row opens its menu under Mono too.
    Private Sub SplitButton_MouseUp(sender As Object, e As MouseEventArgs) Handles ToolContactSearch.MouseUp, ToolContactExport.MouseUp, ToolContactEmail.MouseUp, ToolContactPhone.MouseUp, ToolContactOption.MouseUp,
            ToolCompanySearch.MouseUp, ToolCompanyExport.MouseUp, ToolCompanyEmail.MouseUp, ToolCompanyPhone.MouseUp, ToolCompanyConfiguration.MouseUp,
            ToolInvoiceSearch.MouseUp, ToolInvoiceExport.MouseUp, ToolInvoiceExcel.MouseUp, ToolInvoiceConfiguration.MouseUp, ToolProspectSearch.MouseUp,
            ToolProspectOption.MouseUp, ToolProductSearch.MouseUp, ToolProductExport.MouseUp, ToolProductOption.MouseUp
        ' DirectCast does no conversion, so every control listed in the Handles clause must be a
        ' ToolStripSplitButton, or the cast throws InvalidCastException when it is released. The
        ' original mouse arguments are forwarded unchanged with the cast button.
        ShowDropDownFromArrow(DirectCast(sender, ToolStripSplitButton), e)
    End Sub


End Class
