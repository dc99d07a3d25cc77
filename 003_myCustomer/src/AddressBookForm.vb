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

    Friend WithEvents ToolApplicationPay As System.Windows.Forms.ToolStripButton

#Region "Variable"
    ' Log


#End Region


End Class
