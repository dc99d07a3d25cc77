' Holds the designer-side part of a Windows Forms window: the tab pages, step labels, step image
' list and PDF-conversion checkbox it exposes as event-bound fields, plus the release of its
' component container when the form is disposed.
Option Explicit On
Option Infer On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class InvoiceTemplate
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form still releases its own resources even if disposing
        ' the component container throws.
        Try
            ' Components are released only on explicit disposal, and the container is Nothing when
            ' no designer components were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, so assigning a new control to a
    ''' field moves its event handlers with it.
    ''' </summary>
    Friend WithEvents TabStep2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents ImageListStep As ImageList
    Friend WithEvents TabFile As TabPage
    Friend WithEvents LabelStep1Title As Label
    Friend WithEvents LabelStep2Title As Label
    Friend WithEvents LabelStep3Title As Label
    Friend WithEvents LabelStep4Title As Label
    Friend WithEvents LabelInfoExcelTemplate As Label
    Friend WithEvents LabelInfoExcelDestination As Label
    Friend WithEvents LabelStep1InfoStep1 As Label
    Friend WithEvents LabelStep1InfoStep2 As Label
    Friend WithEvents LabelStep1InfoStep3 As Label
    Friend WithEvents LabelStep2Info As Label
    Friend WithEvents LabelStep3InfoStep3 As Label
    Friend WithEvents LabelStep4InfoStep1 As Label
    Friend WithEvents LabelStep4InfoStep2 As Label
    Friend WithEvents LabelStep4InfoStep3 As Label
    Friend WithEvents LabelInfoLoadSave As Label
    Friend WithEvents CheckConvertToPdf As CheckBox

    ' Label for Log
    Private Const InfoLabel As String = "InvoiceTemplate"

    ''' <summary>
    ''' Starts as Nothing until some code assigns a directory path.
    ''' </summary>
    Private defaultMainDir As String
End Class
