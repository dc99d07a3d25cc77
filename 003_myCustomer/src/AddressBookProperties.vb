' Declares part of a Windows Forms dialog: disposal of its designer component container, two
' event-bound controls and a private text constant.
Imports System
Imports System.Security.Permissions

Imports LibraryAddressBook.myCustomerHelper
Imports LibraryAddressBook.BackupFileHelper
Imports LibraryAddressBook.DocumentHelper

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AddressBookProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, not during finalization, and only
            ' if the designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form's cleanup still runs even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonHistoryStatusInit As System.Windows.Forms.Button

    Private Const InfoLabel As String = "CTMpropertiesDlg"

End Class
