' Designer half of the ProductDialog form: it releases the component container on disposal and
' declares grid columns and a toolbar button WithEvents, so handler code can attach to them
' through Handles clauses.
Imports Library
Imports LibraryGlobal
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SQLite
Imports ControlTabLess
Imports LibraryGlobal.ExternalLinkMgnt

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductDialog
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base form disposal still runs even if disposing the components
        ' throws.
        Try
            ' Skipped on finalizer calls and when no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ColActionDate As DataGridViewTextBoxColumn
    ''' <summary>
    ''' A combo box column, so status cells pick from a list rather than free text.
    ''' </summary>
    Friend WithEvents ColActionStatus As DataGridViewComboBoxColumn
    Friend WithEvents ColActionInfo As DataGridViewTextBoxColumn
    Friend WithEvents ToolCustomDefaultLabel As ToolStripButton
    Friend WithEvents ColCustomLabel As DataGridViewTextBoxColumn
    Friend WithEvents ColCustomInfo As DataGridViewTextBoxColumn

#Region "Fields"

    ' Parameters

#End Region

End Class
