<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductViewDialog
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductViewDialog))
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Dates", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Information", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Quantité et Prix", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("%", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup5 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Montant", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup6 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Classification", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"01/01/2013", "Création"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"01/01/2013", "Modification"}, -1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"", "Référence Interne"}, -1)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"", "Désignation"}, -1)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"", "Code"}, -1)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"1", "Quantité"}, -1)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0,00"), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Prix Unitaire", System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))}, -1)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0,00"), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "Remise -%", System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))}, -1)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"0,00", "Taxe +%"}, -1, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)))
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"0,00", "Montant Total"}, -1)
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Service", "Catégorie Principale"}, -1)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"", "Sous Catégories"}, -1)
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"", "Courte Description"}, -1)
        Me.TableLayoutCommand = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.SetProduct = New System.Windows.Forms.ListView()
        Me.ColInformation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColLabel = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutCommand.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutCommand
        '
        Me.TableLayoutCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutCommand.ColumnCount = 2
        Me.TableLayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutCommand.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutCommand.Location = New System.Drawing.Point(196, 411)
        Me.TableLayoutCommand.Name = "TableLayoutCommand"
        Me.TableLayoutCommand.RowCount = 1
        Me.TableLayoutCommand.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.Size = New System.Drawing.Size(200, 40)
        Me.TableLayoutCommand.TabIndex = 1
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Image = CType(resources.GetObject("OK_Button.Image"), System.Drawing.Image)
        Me.OK_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OK_Button.Location = New System.Drawing.Point(5, 5)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(90, 30)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Valider"
        Me.OK_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel_Button.Image = CType(resources.GetObject("Cancel_Button.Image"), System.Drawing.Image)
        Me.Cancel_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Cancel_Button.Location = New System.Drawing.Point(105, 5)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(90, 30)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annuler"
        Me.Cancel_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SetProduct
        '
        Me.SetProduct.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SetProduct.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColInformation, Me.ColLabel})
        Me.SetProduct.FullRowSelect = True
        ListViewGroup1.Header = "Dates"
        ListViewGroup1.Name = "GroupProductDate"
        ListViewGroup2.Header = "Information"
        ListViewGroup2.Name = "GroupProductInfo"
        ListViewGroup3.Header = "Quantité et Prix"
        ListViewGroup3.Name = "GroupProductPrice"
        ListViewGroup4.Header = "%"
        ListViewGroup4.Name = "GroupProductPourcent"
        ListViewGroup5.Header = "Montant"
        ListViewGroup5.Name = "GroupProductTotal"
        ListViewGroup6.Header = "Classification"
        ListViewGroup6.Name = "GroupProductCategory"
        Me.SetProduct.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4, ListViewGroup5, ListViewGroup6})
        Me.SetProduct.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        ListViewItem1.Group = ListViewGroup1
        ListViewItem1.ToolTipText = "Date de création de la ligne Produit ou Service"
        ListViewItem2.Group = ListViewGroup1
        ListViewItem2.ToolTipText = "Date de modification"
        ListViewItem3.Group = ListViewGroup2
        ListViewItem3.ToolTipText = "Référence Produit ou Service"
        ListViewItem4.Group = ListViewGroup2
        ListViewItem4.ToolTipText = "Un label de désignation ou de description"
        ListViewItem5.Group = ListViewGroup2
        ListViewItem5.ToolTipText = "Un code Produit ou Service"
        ListViewItem6.Group = ListViewGroup3
        ListViewItem6.ToolTipText = "Quantité de Produit ou Service"
        ListViewItem7.Group = ListViewGroup3
        ListViewItem7.ToolTipText = "Prix Unitaire du Produit ou Service"
        ListViewItem8.Group = ListViewGroup4
        ListViewItem8.ToolTipText = "Remise pour ce Produit ou Service"
        ListViewItem9.Group = ListViewGroup4
        ListViewItem9.StateImageIndex = 0
        ListViewItem9.ToolTipText = "Taxe pour Produit ou Service"
        ListViewItem10.Group = ListViewGroup5
        ListViewItem10.ToolTipText = "Montant calculé"
        ListViewItem11.Group = ListViewGroup6
        ListViewItem11.ToolTipText = "Premier niveau de classification"
        ListViewItem12.Group = ListViewGroup6
        ListViewItem12.ToolTipText = "Une liste de sous classification de second niveau"
        ListViewItem13.Group = ListViewGroup2
        Me.SetProduct.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13})
        Me.SetProduct.LabelEdit = True
        Me.SetProduct.Location = New System.Drawing.Point(12, 12)
        Me.SetProduct.MultiSelect = False
        Me.SetProduct.Name = "SetProduct"
        Me.SetProduct.ShowItemToolTips = True
        Me.SetProduct.Size = New System.Drawing.Size(375, 393)
        Me.SetProduct.TabIndex = 5
        Me.SetProduct.UseCompatibleStateImageBehavior = False
        Me.SetProduct.View = System.Windows.Forms.View.Details
        '
        'ColInformation
        '
        Me.ColInformation.Text = "Information"
        Me.ColInformation.Width = 200
        '
        'ColLabel
        '
        Me.ColLabel.Text = "Label"
        Me.ColLabel.Width = 150
        '
        'ProductViewDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(399, 454)
        Me.Controls.Add(Me.SetProduct)
        Me.Controls.Add(Me.TableLayoutCommand)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "ProductViewDialog"
        Me.Text = "Référence Produit & Service"
        Me.TableLayoutCommand.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutCommand As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents SetProduct As System.Windows.Forms.ListView
    Friend WithEvents ColInformation As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColLabel As System.Windows.Forms.ColumnHeader

End Class
