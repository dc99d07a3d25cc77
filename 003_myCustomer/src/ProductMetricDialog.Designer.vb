<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductMetricDialog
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductMetricDialog))
    Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
    Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
    Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
    Dim Title2 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
    Me.PictureLogoProduct = New System.Windows.Forms.PictureBox()
    Me.RadioButtonReminder = New System.Windows.Forms.RadioButton()
    Me.RadioButtonPrivate = New System.Windows.Forms.RadioButton()
    Me.Cancel_Button = New System.Windows.Forms.Button()
    Me.ChartDataProduct = New System.Windows.Forms.DataVisualization.Charting.Chart()
    Me.RadioButtonCategory = New System.Windows.Forms.RadioButton()
    Me.RadioButtonTag = New System.Windows.Forms.RadioButton()
    Me.RadioButtonPrice = New System.Windows.Forms.RadioButton()
    Me.RadioButtonTax = New System.Windows.Forms.RadioButton()
    Me.RadioButtonRank = New System.Windows.Forms.RadioButton()
    Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
    Me.ButtonExport = New System.Windows.Forms.Button()
    CType(Me.PictureLogoProduct, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ChartDataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'PictureLogoProduct
    '
    Me.PictureLogoProduct.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PictureLogoProduct.Image = My.Resources.Resources.ServiceProduct
    Me.PictureLogoProduct.Location = New System.Drawing.Point(401, 13)
    Me.PictureLogoProduct.Name = "PictureLogoProduct"
    Me.PictureLogoProduct.Size = New System.Drawing.Size(48, 48)
    Me.PictureLogoProduct.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.PictureLogoProduct.TabIndex = 81
    Me.PictureLogoProduct.TabStop = False
    '
    'RadioButtonReminder
    '
    Me.RadioButtonReminder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RadioButtonReminder.AutoEllipsis = True
    Me.RadioButtonReminder.BackColor = System.Drawing.Color.Transparent
    Me.RadioButtonReminder.Location = New System.Drawing.Point(378, 217)
    Me.RadioButtonReminder.Name = "RadioButtonReminder"
    Me.RadioButtonReminder.Size = New System.Drawing.Size(96, 23)
    Me.RadioButtonReminder.TabIndex = 80
    Me.RadioButtonReminder.Text = "Rappel"
    Me.RadioButtonReminder.UseVisualStyleBackColor = False
    '
    'RadioButtonPrivate
    '
    Me.RadioButtonPrivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RadioButtonPrivate.AutoEllipsis = True
    Me.RadioButtonPrivate.BackColor = System.Drawing.Color.Transparent
    Me.RadioButtonPrivate.Location = New System.Drawing.Point(378, 189)
    Me.RadioButtonPrivate.Name = "RadioButtonPrivate"
    Me.RadioButtonPrivate.Size = New System.Drawing.Size(96, 23)
    Me.RadioButtonPrivate.TabIndex = 79
    Me.RadioButtonPrivate.Text = "Privé"
    Me.RadioButtonPrivate.UseVisualStyleBackColor = False
    '
    'Cancel_Button
    '
    Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Cancel_Button.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Cancel_Button.Image = CType(resources.GetObject("Cancel_Button.Image"), System.Drawing.Image)
    Me.Cancel_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.Cancel_Button.Location = New System.Drawing.Point(386, 314)
    Me.Cancel_Button.Name = "Cancel_Button"
    Me.Cancel_Button.Size = New System.Drawing.Size(90, 30)
    Me.Cancel_Button.TabIndex = 76
    Me.Cancel_Button.Text = "Fermer"
    Me.Cancel_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Cancel_Button.UseVisualStyleBackColor = False
    '
    'ChartDataProduct
    '
    Me.ChartDataProduct.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.ChartDataProduct.BackColor = System.Drawing.Color.Transparent
    Me.ChartDataProduct.BorderlineColor = System.Drawing.Color.Black
    Me.ChartDataProduct.BorderlineWidth = 0
    ChartArea2.Area3DStyle.Enable3D = True
    ChartArea2.BackColor = System.Drawing.Color.Transparent
    ChartArea2.BorderWidth = 0
    ChartArea2.Name = "ChartAreaData"
    Me.ChartDataProduct.ChartAreas.Add(ChartArea2)
    Legend2.BackColor = System.Drawing.Color.Transparent
    Legend2.BorderWidth = 0
    Legend2.ItemColumnSpacing = 30
    Legend2.Name = "theLegend"
    Legend2.TextWrapThreshold = 20
    Me.ChartDataProduct.Legends.Add(Legend2)
    Me.ChartDataProduct.Location = New System.Drawing.Point(11, 10)
    Me.ChartDataProduct.Margin = New System.Windows.Forms.Padding(0)
    Me.ChartDataProduct.Name = "ChartDataProduct"
    Me.ChartDataProduct.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Pastel
    Series2.ChartArea = "ChartAreaData"
    Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
    Series2.IsVisibleInLegend = False
    Series2.Legend = "theLegend"
    Series2.Name = "SeriesTypeData"
    Me.ChartDataProduct.Series.Add(Series2)
    Me.ChartDataProduct.Size = New System.Drawing.Size(364, 328)
    Me.ChartDataProduct.TabIndex = 75
    Title2.BackColor = System.Drawing.Color.Transparent
    Title2.Name = "TitleGraphData"
    Me.ChartDataProduct.Titles.Add(Title2)
    '
    'RadioButtonCategory
    '
    Me.RadioButtonCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RadioButtonCategory.AutoEllipsis = True
    Me.RadioButtonCategory.BackColor = System.Drawing.Color.Transparent
    Me.RadioButtonCategory.Checked = True
    Me.RadioButtonCategory.Location = New System.Drawing.Point(378, 105)
    Me.RadioButtonCategory.Name = "RadioButtonCategory"
    Me.RadioButtonCategory.Size = New System.Drawing.Size(96, 23)
    Me.RadioButtonCategory.TabIndex = 78
    Me.RadioButtonCategory.TabStop = True
    Me.RadioButtonCategory.Text = "Catégorie"
    Me.RadioButtonCategory.UseVisualStyleBackColor = False
    '
    'RadioButtonTag
    '
    Me.RadioButtonTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RadioButtonTag.AutoEllipsis = True
    Me.RadioButtonTag.BackColor = System.Drawing.Color.Transparent
    Me.RadioButtonTag.Location = New System.Drawing.Point(378, 245)
    Me.RadioButtonTag.Name = "RadioButtonTag"
    Me.RadioButtonTag.Size = New System.Drawing.Size(96, 23)
    Me.RadioButtonTag.TabIndex = 82
    Me.RadioButtonTag.Text = "Tags"
    Me.RadioButtonTag.UseVisualStyleBackColor = False
    '
    'RadioButtonPrice
    '
    Me.RadioButtonPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RadioButtonPrice.AutoEllipsis = True
    Me.RadioButtonPrice.BackColor = System.Drawing.Color.Transparent
    Me.RadioButtonPrice.Location = New System.Drawing.Point(378, 133)
    Me.RadioButtonPrice.Name = "RadioButtonPrice"
    Me.RadioButtonPrice.Size = New System.Drawing.Size(96, 23)
    Me.RadioButtonPrice.TabIndex = 83
    Me.RadioButtonPrice.Text = "Prix"
    Me.RadioButtonPrice.UseVisualStyleBackColor = False
    '
    'RadioButtonTax
    '
    Me.RadioButtonTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RadioButtonTax.AutoEllipsis = True
    Me.RadioButtonTax.BackColor = System.Drawing.Color.Transparent
    Me.RadioButtonTax.Location = New System.Drawing.Point(378, 161)
    Me.RadioButtonTax.Name = "RadioButtonTax"
    Me.RadioButtonTax.Size = New System.Drawing.Size(96, 23)
    Me.RadioButtonTax.TabIndex = 84
    Me.RadioButtonTax.Text = "Taxe"
    Me.RadioButtonTax.UseVisualStyleBackColor = False
    '
    'RadioButtonRank
    '
    Me.RadioButtonRank.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RadioButtonRank.AutoEllipsis = True
    Me.RadioButtonRank.BackColor = System.Drawing.Color.Transparent
    Me.RadioButtonRank.Location = New System.Drawing.Point(378, 76)
    Me.RadioButtonRank.Name = "RadioButtonRank"
    Me.RadioButtonRank.Size = New System.Drawing.Size(96, 23)
    Me.RadioButtonRank.TabIndex = 85
    Me.RadioButtonRank.Text = "Classement"
    Me.RadioButtonRank.UseVisualStyleBackColor = False
    '
    'ButtonExport
    '
    Me.ButtonExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ButtonExport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.ButtonExport.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.ButtonExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.ButtonExport.Image = My.Resources.Resources.dataExport
    Me.ButtonExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ButtonExport.Location = New System.Drawing.Point(386, 278)
    Me.ButtonExport.Name = "ButtonExport"
    Me.ButtonExport.Size = New System.Drawing.Size(90, 30)
    Me.ButtonExport.TabIndex = 86
    Me.ButtonExport.Text = "Export"
    Me.ButtonExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ToolTipLanguage.SetToolTip(Me.ButtonExport, "Export des valeurs affichées dans un fichier CSV...")
    Me.ButtonExport.UseVisualStyleBackColor = False
    '
    'ProductMetricDialog
    '
    Me.AcceptButton = Me.Cancel_Button
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.CancelButton = Me.Cancel_Button
    Me.ClientSize = New System.Drawing.Size(484, 352)
    Me.Controls.Add(Me.ButtonExport)
    Me.Controls.Add(Me.RadioButtonRank)
    Me.Controls.Add(Me.RadioButtonTax)
    Me.Controls.Add(Me.RadioButtonPrice)
    Me.Controls.Add(Me.RadioButtonTag)
    Me.Controls.Add(Me.PictureLogoProduct)
    Me.Controls.Add(Me.RadioButtonReminder)
    Me.Controls.Add(Me.RadioButtonPrivate)
    Me.Controls.Add(Me.RadioButtonCategory)
    Me.Controls.Add(Me.Cancel_Button)
    Me.Controls.Add(Me.ChartDataProduct)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MinimumSize = New System.Drawing.Size(500, 390)
    Me.Name = "ProductMetricDialog"
    Me.Padding = New System.Windows.Forms.Padding(3)
    Me.Text = "Métriques sur la Base Produit et Service"
    CType(Me.PictureLogoProduct, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ChartDataProduct, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents PictureLogoProduct As System.Windows.Forms.PictureBox
  Friend WithEvents RadioButtonReminder As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButtonPrivate As System.Windows.Forms.RadioButton
  Friend WithEvents Cancel_Button As System.Windows.Forms.Button
  Friend WithEvents ChartDataProduct As System.Windows.Forms.DataVisualization.Charting.Chart
  Friend WithEvents RadioButtonCategory As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButtonTag As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButtonPrice As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButtonTax As System.Windows.Forms.RadioButton
  Friend WithEvents RadioButtonRank As System.Windows.Forms.RadioButton
  Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
  Friend WithEvents ButtonExport As System.Windows.Forms.Button
End Class
