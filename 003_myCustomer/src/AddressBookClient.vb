Imports System
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Collections.Generic
Imports System.Data.SQLite
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting

Imports ControlTabLess
Imports LibraryOfficeConverter

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AddressBookClient
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose; when disposing is False
            ' the call comes from finalization and they must not be touched. components stays
            ' Nothing if the designer never created a container, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base form is always disposed, even when disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextPort As TextBox
    Friend WithEvents LabelTitleServer As Label
    Friend WithEvents TabPageNetworkCategories As TabPage
    Friend WithEvents TabPageNetworkDisplay As TabPage
    Friend WithEvents ButtonDisplayDBcontent As Button
    Friend WithEvents ButtonAdminDBcontent As Button
    Friend WithEvents ButtonAdminServer As Button
    Friend WithEvents LabelHelpNetwork As Label
    Friend WithEvents TabPageNetworkProperties As TabPage
    Friend WithEvents LabelNetworkConfPasword As Label
    Friend WithEvents TextNetworkConfPasswordNew1 As TextBox
    Friend WithEvents TextNetworkConfPasswordNew2 As TextBox
    Friend WithEvents GroupNetworkConf As GroupBox
    Friend WithEvents TextNetworkConfFolder As TextBox
    Friend WithEvents LabelNetworkConfFolder As Label
    Friend WithEvents TextNetworkConfPasswordOld As TextBox
    Friend WithEvents LabelNetworkConfNew1 As Label
    Friend WithEvents LabelNetworkConfOld As Label
    Friend WithEvents LabelNetworkConfNew2 As Label
    Friend WithEvents LabelNetworkConfPort As Label
    Friend WithEvents TextNetworkConfPort As TextBox
    Friend WithEvents CheckNetworkConfSetTrace As CheckBox
    Friend WithEvents ButtonNetworkConfSave As Button
    Friend WithEvents LabelRemoteHost As Label
    Friend WithEvents LabelNetworkConfAutoBackupValue As Label
    Friend WithEvents CheckNetworkConfSetAutoBackup As CheckBox
    ''' <summary>
    ''' A TrackBar value is always an Integer clamped to its Minimum..Maximum range, so no further
    ''' bounds check on it is needed when it is read.
    ''' </summary>
    Friend WithEvents NetworkConfNumberAutoBackup As TrackBar
    Friend WithEvents LabelNetworkConfFolderBackup As Label
    Friend WithEvents TextNetworkConfFolderBackup As TextBox
    Friend WithEvents GroupBackup As GroupBox
    Friend WithEvents GroupDatabase As GroupBox
    Friend WithEvents GroupServer As GroupBox
    Friend WithEvents LabelNetworkWebFolder As Label
    Friend WithEvents TextNetworkWebFolder As TextBox
    Friend WithEvents ButtonNetworkUserList As Button
    Friend WithEvents ButtonNetworkLogs As Button
    Friend WithEvents ToolMainCommandAdmin As ToolStripButton
    Friend WithEvents ButtonHelp As ToolStripButton

    '' -----------------------------------------------------------------------------------------------------
    Private Const InfoLabel As String = "DBnetworkDlg"
    '' -----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' backup of the current password (used to compare with the password given by the user before changes)
    ''' </summary>
    ''' <remarks></remarks>
    Private TheCurrentPassword As String
    '' -----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' This is Public, so code outside the form can reach the address book through it. Like every
    ''' field here it is Nothing until assigned, so callers must check it before use.
    ''' </summary>
    Public CurrentAddressBook As AddressBookManager


End Class
