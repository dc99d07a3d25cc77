<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompanyMetricDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title3 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompanyMetricDialog))
        Me.ChartDataCompany = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.RadioButtonCountry = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCategory = New System.Windows.Forms.RadioButton()
        Me.RadioButtonPrivate = New System.Windows.Forms.RadioButton()
        Me.RadioButtonReminder = New System.Windows.Forms.RadioButton()
        Me.PictureLogoCompany = New System.Windows.Forms.PictureBox()
        Me.RadioButtonEmailing = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRank = New System.Windows.Forms.RadioButton()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonExport = New System.Windows.Forms.Button()
        CType(Me.ChartDataCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureLogoCompany, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChartDataCompany
        '
        Me.ChartDataCompany.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChartDataCompany.BackColor = System.Drawing.Color.Transparent
        Me.ChartDataCompany.BorderlineColor = System.Drawing.Color.Black
        Me.ChartDataCompany.BorderlineWidth = 0
        ChartArea3.Area3DStyle.Enable3D = True
        ChartArea3.BackColor = System.Drawing.Color.Transparent
        ChartArea3.BorderWidth = 0
        ChartArea3.Name = "ChartAreaData"
        Me.ChartDataCompany.ChartAreas.Add(ChartArea3)
        Legend3.BackColor = System.Drawing.Color.Transparent
        Legend3.BorderWidth = 0
        Legend3.ItemColumnSpacing = 30
        Legend3.Name = "theLegend"
        Legend3.TextWrapThreshold = 20
        Me.ChartDataCompany.Legends.Add(Legend3)
        Me.ChartDataCompany.Location = New System.Drawing.Point(12, 12)
        Me.ChartDataCompany.Margin = New System.Windows.Forms.Padding(0)
        Me.ChartDataCompany.Name = "ChartDataCompany"
        Me.ChartDataCompany.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Pastel
        Series3.ChartArea = "ChartAreaData"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Series3.IsVisibleInLegend = False
        Series3.Legend = "theLegend"
        Series3.Name = "SeriesTypeData"
        Me.ChartDataCompany.Series.Add(Series3)
        Me.ChartDataCompany.Size = New System.Drawing.Size(364, 309)
        Me.ChartDataCompany.TabIndex = 67
        Title3.BackColor = System.Drawing.Color.Transparent
        Title3.Name = "TitleGraphData"
        Me.ChartDataCompany.Titles.Add(Title3)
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
        Me.Cancel_Button.Location = New System.Drawing.Point(386, 294)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(90, 30)
        Me.Cancel_Button.TabIndex = 68
        Me.Cancel_Button.Text = "Fermer"
        Me.Cancel_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'RadioButtonCountry
        '
        Me.RadioButtonCountry.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonCountry.AutoEllipsis = True
        Me.RadioButtonCountry.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonCountry.Location = New System.Drawing.Point(379, 131)
        Me.RadioButtonCountry.Name = "RadioButtonCountry"
        Me.RadioButtonCountry.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonCountry.TabIndex = 69
        Me.RadioButtonCountry.Text = "Pays"
        Me.RadioButtonCountry.UseVisualStyleBackColor = False
        '
        'RadioButtonCategory
        '
        Me.RadioButtonCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonCategory.AutoEllipsis = True
        Me.RadioButtonCategory.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonCategory.Location = New System.Drawing.Point(379, 102)
        Me.RadioButtonCategory.Name = "RadioButtonCategory"
        Me.RadioButtonCategory.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonCategory.TabIndex = 70
        Me.RadioButtonCategory.Text = "Catégorie"
        Me.RadioButtonCategory.UseVisualStyleBackColor = False
        '
        'RadioButtonPrivate
        '
        Me.RadioButtonPrivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonPrivate.AutoEllipsis = True
        Me.RadioButtonPrivate.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonPrivate.Checked = True
        Me.RadioButtonPrivate.Location = New System.Drawing.Point(379, 160)
        Me.RadioButtonPrivate.Name = "RadioButtonPrivate"
        Me.RadioButtonPrivate.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonPrivate.TabIndex = 71
        Me.RadioButtonPrivate.TabStop = True
        Me.RadioButtonPrivate.Text = "Privé"
        Me.RadioButtonPrivate.UseVisualStyleBackColor = False
        '
        'RadioButtonReminder
        '
        Me.RadioButtonReminder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonReminder.AutoEllipsis = True
        Me.RadioButtonReminder.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonReminder.Location = New System.Drawing.Point(379, 189)
        Me.RadioButtonReminder.Name = "RadioButtonReminder"
        Me.RadioButtonReminder.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonReminder.TabIndex = 72
        Me.RadioButtonReminder.Text = "Rappel"
        Me.RadioButtonReminder.UseVisualStyleBackColor = False
        '
        'PictureLogoCompany
        '
        Me.PictureLogoCompany.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureLogoCompany.Image = My.Resources.Resources.Company
        Me.PictureLogoCompany.Location = New System.Drawing.Point(402, 15)
        Me.PictureLogoCompany.Name = "PictureLogoCompany"
        Me.PictureLogoCompany.Size = New System.Drawing.Size(48, 48)
        Me.PictureLogoCompany.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureLogoCompany.TabIndex = 73
        Me.PictureLogoCompany.TabStop = False
        '
        'RadioButtonEmailing
        '
        Me.RadioButtonEmailing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonEmailing.AutoEllipsis = True
        Me.RadioButtonEmailing.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonEmailing.Location = New System.Drawing.Point(379, 218)
        Me.RadioButtonEmailing.Name = "RadioButtonEmailing"
        Me.RadioButtonEmailing.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonEmailing.TabIndex = 74
        Me.RadioButtonEmailing.Text = "Emailing"
        Me.RadioButtonEmailing.UseVisualStyleBackColor = False
        Me.RadioButtonEmailing.Visible = False
        '
        'RadioButtonRank
        '
        Me.RadioButtonRank.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonRank.AutoEllipsis = True
        Me.RadioButtonRank.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonRank.Location = New System.Drawing.Point(379, 73)
        Me.RadioButtonRank.Name = "RadioButtonRank"
        Me.RadioButtonRank.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonRank.TabIndex = 79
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
        Me.ButtonExport.Location = New System.Drawing.Point(386, 258)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(90, 30)
        Me.ButtonExport.TabIndex = 80
        Me.ButtonExport.Text = "Export"
        Me.ButtonExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonExport, "Export des valeurs affichées dans un fichier CSV...")
        Me.ButtonExport.UseVisualStyleBackColor = False
        '
        'CompanyMetricDialog
        '
        Me.AcceptButton = Me.Cancel_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(484, 333)
        Me.Controls.Add(Me.ButtonExport)
        Me.Controls.Add(Me.RadioButtonRank)
        Me.Controls.Add(Me.RadioButtonEmailing)
        Me.Controls.Add(Me.PictureLogoCompany)
        Me.Controls.Add(Me.RadioButtonReminder)
        Me.Controls.Add(Me.RadioButtonPrivate)
        Me.Controls.Add(Me.RadioButtonCategory)
        Me.Controls.Add(Me.RadioButtonCountry)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.ChartDataCompany)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 365)
        Me.Name = "CompanyMetricDialog"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "Métriques sur la Base Société"
        CType(Me.ChartDataCompany, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureLogoCompany, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChartDataCompany As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RadioButtonCountry As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCategory As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPrivate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonReminder As System.Windows.Forms.RadioButton
    Friend WithEvents PictureLogoCompany As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButtonEmailing As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRank As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonExport As System.Windows.Forms.Button
End Class
