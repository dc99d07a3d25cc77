' Designer half of a Windows Forms dialog that declares its controls as event-bound fields, frees
' its component container on disposal, and holds private name and directory strings.
Imports System.ComponentModel
Imports ControlTabLess

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AddressBookOptions
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form's disposal run even if disposing the components throws.
        Try
            ' Components are released only on explicit disposal, and the check skips a form with
            ' no designer components.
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
    ''' WithEvents lets Handles clauses attach event handlers to these controls.
    ''' </summary>
    Friend WithEvents CheckSetPhoneProgram As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSetSkype As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSetPhoneWeb As System.Windows.Forms.CheckBox
    Friend WithEvents TextPhoneWeb As System.Windows.Forms.TextBox

    Private Const InfoLabel As String = "OptionsDlg"
    Private theFormName As String
    Private theMainDir As String
End Class
