<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ContactMetricDialog
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title2 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContactMetricDialog))
        Me.ChartDataContact = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.RadioButtonTitle = New System.Windows.Forms.RadioButton()
        Me.RadioButtonGender = New System.Windows.Forms.RadioButton()
        Me.RadioButtonPrivate = New System.Windows.Forms.RadioButton()
        Me.RadioButtonReminder = New System.Windows.Forms.RadioButton()
        Me.PictureLogoContact = New System.Windows.Forms.PictureBox()
        Me.RadioButtonCategory = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCountry = New System.Windows.Forms.RadioButton()
        Me.RadioButtonEmailing = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRank = New System.Windows.Forms.RadioButton()
        Me.ButtonExport = New System.Windows.Forms.Button()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.ChartDataContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureLogoContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChartDataContact
        '
        Me.ChartDataContact.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChartDataContact.BackColor = System.Drawing.Color.Transparent
        Me.ChartDataContact.BorderlineColor = System.Drawing.Color.Black
        Me.ChartDataContact.BorderlineWidth = 0
        ChartArea2.Area3DStyle.Enable3D = True
        ChartArea2.BackColor = System.Drawing.Color.Transparent
        ChartArea2.BorderWidth = 0
        ChartArea2.Name = "ChartAreaData"
        Me.ChartDataContact.ChartAreas.Add(ChartArea2)
        Legend2.BackColor = System.Drawing.Color.Transparent
        Legend2.BorderWidth = 0
        Legend2.ItemColumnSpacing = 30
        Legend2.Name = "theLegend"
        Legend2.TextWrapThreshold = 20
        Me.ChartDataContact.Legends.Add(Legend2)
        Me.ChartDataContact.Location = New System.Drawing.Point(12, 12)
        Me.ChartDataContact.Margin = New System.Windows.Forms.Padding(0)
        Me.ChartDataContact.Name = "ChartDataContact"
        Me.ChartDataContact.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Pastel
        Series2.ChartArea = "ChartAreaData"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Series2.IsVisibleInLegend = False
        Series2.Legend = "theLegend"
        Series2.Name = "SeriesTypeData"
        Me.ChartDataContact.Series.Add(Series2)
        Me.ChartDataContact.Size = New System.Drawing.Size(364, 373)
        Me.ChartDataContact.TabIndex = 67
        Title2.BackColor = System.Drawing.Color.Transparent
        Title2.Name = "TitleGraphData"
        Me.ChartDataContact.Titles.Add(Title2)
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
        Me.Cancel_Button.Location = New System.Drawing.Point(385, 358)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(90, 30)
        Me.Cancel_Button.TabIndex = 69
        Me.Cancel_Button.Text = "Fermer"
        Me.Cancel_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'RadioButtonTitle
        '
        Me.RadioButtonTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonTitle.AutoEllipsis = True
        Me.RadioButtonTitle.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonTitle.Checked = True
        Me.RadioButtonTitle.Location = New System.Drawing.Point(379, 106)
        Me.RadioButtonTitle.Name = "RadioButtonTitle"
        Me.RadioButtonTitle.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonTitle.TabIndex = 69
        Me.RadioButtonTitle.TabStop = True
        Me.RadioButtonTitle.Text = "Titre"
        Me.RadioButtonTitle.UseVisualStyleBackColor = False
        '
        'RadioButtonGender
        '
        Me.RadioButtonGender.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonGender.AutoEllipsis = True
        Me.RadioButtonGender.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonGender.Location = New System.Drawing.Point(379, 135)
        Me.RadioButtonGender.Name = "RadioButtonGender"
        Me.RadioButtonGender.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonGender.TabIndex = 70
        Me.RadioButtonGender.Text = "Genre"
        Me.RadioButtonGender.UseVisualStyleBackColor = False
        '
        'RadioButtonPrivate
        '
        Me.RadioButtonPrivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonPrivate.AutoEllipsis = True
        Me.RadioButtonPrivate.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonPrivate.Location = New System.Drawing.Point(379, 222)
        Me.RadioButtonPrivate.Name = "RadioButtonPrivate"
        Me.RadioButtonPrivate.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonPrivate.TabIndex = 71
        Me.RadioButtonPrivate.Text = "Privé"
        Me.RadioButtonPrivate.UseVisualStyleBackColor = False
        '
        'RadioButtonReminder
        '
        Me.RadioButtonReminder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonReminder.AutoEllipsis = True
        Me.RadioButtonReminder.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonReminder.Location = New System.Drawing.Point(379, 251)
        Me.RadioButtonReminder.Name = "RadioButtonReminder"
        Me.RadioButtonReminder.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonReminder.TabIndex = 72
        Me.RadioButtonReminder.Text = "Rappel"
        Me.RadioButtonReminder.UseVisualStyleBackColor = False
        '
        'PictureLogoContact
        '
        Me.PictureLogoContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureLogoContact.BackColor = System.Drawing.Color.White
        Me.PictureLogoContact.Image = My.Resources.Resources.Contacts
        Me.PictureLogoContact.Location = New System.Drawing.Point(405, 15)
        Me.PictureLogoContact.Name = "PictureLogoContact"
        Me.PictureLogoContact.Size = New System.Drawing.Size(48, 48)
        Me.PictureLogoContact.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureLogoContact.TabIndex = 74
        Me.PictureLogoContact.TabStop = False
        '
        'RadioButtonCategory
        '
        Me.RadioButtonCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonCategory.AutoEllipsis = True
        Me.RadioButtonCategory.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonCategory.Location = New System.Drawing.Point(379, 164)
        Me.RadioButtonCategory.Name = "RadioButtonCategory"
        Me.RadioButtonCategory.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonCategory.TabIndex = 75
        Me.RadioButtonCategory.Text = "Catégorie"
        Me.RadioButtonCategory.UseVisualStyleBackColor = False
        '
        'RadioButtonCountry
        '
        Me.RadioButtonCountry.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonCountry.AutoEllipsis = True
        Me.RadioButtonCountry.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonCountry.Location = New System.Drawing.Point(379, 193)
        Me.RadioButtonCountry.Name = "RadioButtonCountry"
        Me.RadioButtonCountry.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonCountry.TabIndex = 76
        Me.RadioButtonCountry.Text = "Pays"
        Me.RadioButtonCountry.UseVisualStyleBackColor = False
        '
        'RadioButtonEmailing
        '
        Me.RadioButtonEmailing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonEmailing.AutoEllipsis = True
        Me.RadioButtonEmailing.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonEmailing.Location = New System.Drawing.Point(379, 280)
        Me.RadioButtonEmailing.Name = "RadioButtonEmailing"
        Me.RadioButtonEmailing.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonEmailing.TabIndex = 77
        Me.RadioButtonEmailing.Text = "Emailing"
        Me.RadioButtonEmailing.UseVisualStyleBackColor = False
        Me.RadioButtonEmailing.Visible = False
        '
        'RadioButtonRank
        '
        Me.RadioButtonRank.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonRank.AutoEllipsis = True
        Me.RadioButtonRank.BackColor = System.Drawing.Color.Transparent
        Me.RadioButtonRank.Location = New System.Drawing.Point(379, 77)
        Me.RadioButtonRank.Name = "RadioButtonRank"
        Me.RadioButtonRank.Size = New System.Drawing.Size(96, 23)
        Me.RadioButtonRank.TabIndex = 78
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
        Me.ButtonExport.Location = New System.Drawing.Point(385, 322)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(90, 30)
        Me.ButtonExport.TabIndex = 68
        Me.ButtonExport.Text = "Export"
        Me.ButtonExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonExport, "Export des valeurs affichées dans un fichier CSV...")
        Me.ButtonExport.UseVisualStyleBackColor = False
        '
        'ContactMetricDialog
        '
        Me.AcceptButton = Me.Cancel_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(484, 397)
        Me.Controls.Add(Me.ButtonExport)
        Me.Controls.Add(Me.RadioButtonRank)
        Me.Controls.Add(Me.RadioButtonEmailing)
        Me.Controls.Add(Me.RadioButtonCountry)
        Me.Controls.Add(Me.RadioButtonCategory)
        Me.Controls.Add(Me.PictureLogoContact)
        Me.Controls.Add(Me.RadioButtonReminder)
        Me.Controls.Add(Me.RadioButtonPrivate)
        Me.Controls.Add(Me.RadioButtonGender)
        Me.Controls.Add(Me.RadioButtonTitle)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.ChartDataContact)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(450, 420)
        Me.Name = "ContactMetricDialog"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "Métriques sur la Base Contact"
        CType(Me.ChartDataContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureLogoContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChartDataContact As DataVisualization.Charting.Chart
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents RadioButtonTitle As RadioButton
    Friend WithEvents RadioButtonGender As RadioButton
    Friend WithEvents RadioButtonPrivate As RadioButton
    Friend WithEvents RadioButtonReminder As RadioButton
    Friend WithEvents PictureLogoContact As PictureBox
    Friend WithEvents RadioButtonCategory As RadioButton
    Friend WithEvents RadioButtonCountry As RadioButton
    Friend WithEvents RadioButtonEmailing As RadioButton
    Friend WithEvents RadioButtonRank As RadioButton
    Friend WithEvents ButtonExport As Button
    Friend WithEvents ToolTipLanguage As ToolTip
End Class
