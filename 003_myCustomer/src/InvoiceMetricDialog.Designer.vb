<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InvoiceMetricDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceMetricDialog))
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title3 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.ButtonExport = New System.Windows.Forms.Button()
        Me.PictureLogoInvoice = New System.Windows.Forms.PictureBox()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ChartDataContact = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.RadioButtonReminder = New System.Windows.Forms.RadioButton()
        Me.RadioButtonPrivate = New System.Windows.Forms.RadioButton()
        Me.RadioButtonStatus = New System.Windows.Forms.RadioButton()
        Me.RadioButtonType = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCategory = New System.Windows.Forms.RadioButton()
        CType(Me.PictureLogoInvoice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartDataContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonExport
        '
        Me.ButtonExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonExport.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonExport.Image = My.Resources.Resources.dataExport
        Me.ButtonExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonExport.Location = New System.Drawing.Point(355, 288)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(90, 30)
        Me.ButtonExport.TabIndex = 76
        Me.ButtonExport.Text = "Export"
        Me.ButtonExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonExport.UseVisualStyleBackColor = False
        '
        'PictureLogoInvoice
        '
        Me.PictureLogoInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureLogoInvoice.Image = My.Resources.Resources.Shopping
        Me.PictureLogoInvoice.Location = New System.Drawing.Point(354, 15)
        Me.PictureLogoInvoice.Name = "PictureLogoInvoice"
        Me.PictureLogoInvoice.Size = New System.Drawing.Size(48, 48)
        Me.PictureLogoInvoice.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureLogoInvoice.TabIndex = 78
        Me.PictureLogoInvoice.TabStop = False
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
        Me.Cancel_Button.Location = New System.Drawing.Point(355, 324)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(90, 30)
        Me.Cancel_Button.TabIndex = 77
        Me.Cancel_Button.Text = "Fermer"
        Me.Cancel_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'ChartDataContact
        '
        Me.ChartDataContact.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChartDataContact.BackColor = System.Drawing.Color.Transparent
        Me.ChartDataContact.BorderlineColor = System.Drawing.Color.Black
        Me.ChartDataContact.BorderlineWidth = 0
        ChartArea3.Area3DStyle.Enable3D = True
        ChartArea3.BackColor = System.Drawing.Color.Transparent
        ChartArea3.BorderWidth = 0
        ChartArea3.Name = "ChartAreaData"
        Me.ChartDataContact.ChartAreas.Add(ChartArea3)
        Legend3.BackColor = System.Drawing.Color.Transparent
        Legend3.BorderWidth = 0
        Legend3.ItemColumnSpacing = 30
        Legend3.Name = "theLegend"
        Legend3.TextWrapThreshold = 20
        Me.ChartDataContact.Legends.Add(Legend3)
        Me.ChartDataContact.Location = New System.Drawing.Point(9, 9)
        Me.ChartDataContact.Margin = New System.Windows.Forms.Padding(0)
        Me.ChartDataContact.Name = "ChartDataContact"
        Me.ChartDataContact.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Pastel
        Series3.ChartArea = "ChartAreaData"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Series3.IsVisibleInLegend = False
        Series3.Legend = "theLegend"
        Series3.Name = "SeriesTypeData"
        Me.ChartDataContact.Series.Add(Series3)
        Me.ChartDataContact.Size = New System.Drawing.Size(325, 341)
        Me.ChartDataContact.TabIndex = 75
        Title3.BackColor = System.Drawing.Color.Transparent
        Title3.Name = "TitleGraphData"
        Me.ChartDataContact.Titles.Add(Title3)
        '
        'RadioButtonReminder
        '
        Me.RadioButtonReminder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonReminder.AutoEllipsis = True
        Me.RadioButtonReminder.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonReminder.Location = New System.Drawing.Point(346, 229)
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
        Me.RadioButtonPrivate.Location = New System.Drawing.Point(346, 194)
        Me.RadioButtonPrivate.Name = "RadioButtonPrivate"
        Me.RadioButtonPrivate.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonPrivate.TabIndex = 79
        Me.RadioButtonPrivate.Text = "Privé"
        Me.RadioButtonPrivate.UseVisualStyleBackColor = False
        '
        'RadioButtonStatus
        '
        Me.RadioButtonStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonStatus.AutoEllipsis = True
        Me.RadioButtonStatus.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonStatus.Location = New System.Drawing.Point(346, 159)
        Me.RadioButtonStatus.Name = "RadioButtonStatus"
        Me.RadioButtonStatus.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonStatus.TabIndex = 81
        Me.RadioButtonStatus.Text = "Statut"
        Me.RadioButtonStatus.UseVisualStyleBackColor = False
        '
        'RadioButtonType
        '
        Me.RadioButtonType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonType.AutoEllipsis = True
        Me.RadioButtonType.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonType.Checked = True
        Me.RadioButtonType.Location = New System.Drawing.Point(346, 124)
        Me.RadioButtonType.Name = "RadioButtonType"
        Me.RadioButtonType.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonType.TabIndex = 82
        Me.RadioButtonType.TabStop = True
        Me.RadioButtonType.Text = "Type"
        Me.RadioButtonType.UseVisualStyleBackColor = False
        '
        'RadioButtonCategory
        '
        Me.RadioButtonCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonCategory.AutoEllipsis = True
        Me.RadioButtonCategory.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonCategory.Location = New System.Drawing.Point(346, 86)
        Me.RadioButtonCategory.Name = "RadioButtonCategory"
        Me.RadioButtonCategory.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonCategory.TabIndex = 83
        Me.RadioButtonCategory.Text = "Catégorie"
        Me.RadioButtonCategory.UseVisualStyleBackColor = False
        '
        'InvoiceMetricDialog
        '
        Me.AcceptButton = Me.Cancel_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(454, 362)
        Me.Controls.Add(Me.RadioButtonCategory)
        Me.Controls.Add(Me.RadioButtonType)
        Me.Controls.Add(Me.RadioButtonStatus)
        Me.Controls.Add(Me.RadioButtonReminder)
        Me.Controls.Add(Me.RadioButtonPrivate)
        Me.Controls.Add(Me.ButtonExport)
        Me.Controls.Add(Me.PictureLogoInvoice)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.ChartDataContact)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(470, 400)
        Me.Name = "InvoiceMetricDialog"
        Me.Text = "Métriques sur la Base Facturation"
        CType(Me.PictureLogoInvoice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartDataContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonExport As System.Windows.Forms.Button
    Friend WithEvents PictureLogoInvoice As System.Windows.Forms.PictureBox
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ChartDataContact As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents RadioButtonReminder As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPrivate As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonStatus As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonType As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCategory As System.Windows.Forms.RadioButton
End Class
