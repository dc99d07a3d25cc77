<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddressBookOutlookImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddressBookOutlookImport))
        Me.RadioButtonAll = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSelect = New System.Windows.Forms.RadioButton()
        Me.LayoutCommand = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonInfo = New System.Windows.Forms.Button()
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.PictureOutlookLogo = New System.Windows.Forms.PictureBox()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.ListOutlookContact = New System.Windows.Forms.ListView()
        Me.ColumnLastname = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnFirstname = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCompany = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageListContact = New System.Windows.Forms.ImageList(Me.components)
        Me.CheckDisplayGroup = New System.Windows.Forms.CheckBox()
        Me.LayoutCommand.SuspendLayout()
        CType(Me.PictureOutlookLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioButtonAll
        '
        Me.RadioButtonAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonAll.Checked = True
        Me.RadioButtonAll.Location = New System.Drawing.Point(17, 66)
        Me.RadioButtonAll.Name = "RadioButtonAll"
        Me.RadioButtonAll.Size = New System.Drawing.Size(310, 23)
        Me.RadioButtonAll.TabIndex = 0
        Me.RadioButtonAll.TabStop = True
        Me.RadioButtonAll.Text = "Importer tous les Contacts"
        Me.RadioButtonAll.UseVisualStyleBackColor = True
        '
        'RadioButtonSelect
        '
        Me.RadioButtonSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonSelect.Location = New System.Drawing.Point(17, 103)
        Me.RadioButtonSelect.Name = "RadioButtonSelect"
        Me.RadioButtonSelect.Size = New System.Drawing.Size(310, 23)
        Me.RadioButtonSelect.TabIndex = 1
        Me.RadioButtonSelect.Text = "Importer uniquement des Contacts sélectionnés"
        Me.RadioButtonSelect.UseVisualStyleBackColor = True
        '
        'LayoutCommand
        '
        Me.LayoutCommand.ColumnCount = 4
        Me.LayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.LayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.LayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.LayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.LayoutCommand.Controls.Add(Me.ButtonInfo, 1, 0)
        Me.LayoutCommand.Controls.Add(Me.ButtonHelp, 0, 0)
        Me.LayoutCommand.Controls.Add(Me.Cancel_Button, 3, 0)
        Me.LayoutCommand.Controls.Add(Me.OK_Button, 2, 0)
        Me.LayoutCommand.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LayoutCommand.Location = New System.Drawing.Point(5, 369)
        Me.LayoutCommand.Name = "LayoutCommand"
        Me.LayoutCommand.RowCount = 1
        Me.LayoutCommand.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutCommand.Size = New System.Drawing.Size(404, 40)
        Me.LayoutCommand.TabIndex = 5
        '
        'ButtonInfo
        '
        Me.ButtonInfo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonInfo.Image = My.Resources.Resources.IcoInfo
        Me.ButtonInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonInfo.Location = New System.Drawing.Point(106, 5)
        Me.ButtonInfo.Name = "ButtonInfo"
        Me.ButtonInfo.Size = New System.Drawing.Size(90, 30)
        Me.ButtonInfo.TabIndex = 24
        Me.ButtonInfo.Text = "Info"
        Me.ButtonInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonInfo, "Affiche des informations sur le MS Office détecté...")
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHelp.Image = My.Resources.Resources.IcoHelp
        Me.ButtonHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHelp.Location = New System.Drawing.Point(5, 5)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(90, 30)
        Me.ButtonHelp.TabIndex = 23
        Me.ButtonHelp.Text = "Aide"
        Me.ButtonHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonHelp, "Affiche l'aide dédiée à cet écran")
        Me.ButtonHelp.Visible = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel_Button.Image = My.Resources.Resources.Cancel
        Me.Cancel_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Cancel_Button.Location = New System.Drawing.Point(308, 5)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(90, 30)
        Me.Cancel_Button.TabIndex = 0
        Me.Cancel_Button.Text = "Annuler"
        Me.Cancel_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.Cancel_Button, "Ferme l'écran sans lancer d'importation")
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Image = My.Resources.Resources.Yes
        Me.OK_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OK_Button.Location = New System.Drawing.Point(207, 5)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(90, 30)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "Importer"
        Me.OK_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.OK_Button, "Importe les Contacts suivants le choix")
        '
        'PictureOutlookLogo
        '
        Me.PictureOutlookLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureOutlookLogo.Image = CType(resources.GetObject("PictureOutlookLogo.Image"), System.Drawing.Image)
        Me.PictureOutlookLogo.Location = New System.Drawing.Point(354, 11)
        Me.PictureOutlookLogo.Name = "PictureOutlookLogo"
        Me.PictureOutlookLogo.Size = New System.Drawing.Size(48, 48)
        Me.PictureOutlookLogo.TabIndex = 7
        Me.PictureOutlookLogo.TabStop = False
        '
        'LabelTitle
        '
        Me.LabelTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitle.AutoEllipsis = True
        Me.LabelTitle.BackColor = System.Drawing.Color.Transparent
        Me.LabelTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitle.Location = New System.Drawing.Point(14, 14)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelTitle.Size = New System.Drawing.Size(334, 41)
        Me.LabelTitle.TabIndex = 20
        Me.LabelTitle.Text = "Importer des Contacts à partir de Microsoft Office Outlook"
        Me.LabelTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.AutoEllipsis = True
        Me.LabelCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCount.Location = New System.Drawing.Point(333, 106)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(64, 17)
        Me.LabelCount.TabIndex = 22
        Me.LabelCount.Text = "0"
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.LabelCount, "Nombre de contact Outlook sélectionné")
        Me.LabelCount.Visible = False
        '
        'ListOutlookContact
        '
        Me.ListOutlookContact.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListOutlookContact.CheckBoxes = True
        Me.ListOutlookContact.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnLastname, Me.ColumnFirstname, Me.ColumnCompany})
        Me.ListOutlookContact.FullRowSelect = True
        Me.ListOutlookContact.GridLines = True
        Me.ListOutlookContact.HideSelection = False
        Me.ListOutlookContact.Location = New System.Drawing.Point(17, 148)
        Me.ListOutlookContact.Name = "ListOutlookContact"
        Me.ListOutlookContact.ShowItemToolTips = True
        Me.ListOutlookContact.Size = New System.Drawing.Size(381, 211)
        Me.ListOutlookContact.SmallImageList = Me.ImageListContact
        Me.ListOutlookContact.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListOutlookContact.TabIndex = 21
        Me.ListOutlookContact.UseCompatibleStateImageBehavior = False
        Me.ListOutlookContact.View = System.Windows.Forms.View.Details
        '
        'ColumnLastname
        '
        Me.ColumnLastname.Text = "Nom"
        Me.ColumnLastname.Width = 140
        '
        'ColumnFirstname
        '
        Me.ColumnFirstname.Text = "Prénom"
        Me.ColumnFirstname.Width = 100
        '
        'ColumnCompany
        '
        Me.ColumnCompany.Text = "Société"
        Me.ColumnCompany.Width = 120
        '
        'ImageListContact
        '
        Me.ImageListContact.ImageStream = CType(resources.GetObject("ImageListContact.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListContact.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListContact.Images.SetKeyName(0, "People")
        Me.ImageListContact.Images.SetKeyName(1, "Female")
        Me.ImageListContact.Images.SetKeyName(2, "Male")
        Me.ImageListContact.Images.SetKeyName(3, "Company")
        '
        'CheckDisplayGroup
        '
        Me.CheckDisplayGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckDisplayGroup.AutoEllipsis = True
        Me.CheckDisplayGroup.Enabled = False
        Me.CheckDisplayGroup.Location = New System.Drawing.Point(50, 128)
        Me.CheckDisplayGroup.Name = "CheckDisplayGroup"
        Me.CheckDisplayGroup.Size = New System.Drawing.Size(347, 17)
        Me.CheckDisplayGroup.TabIndex = 23
        Me.CheckDisplayGroup.Text = "Affichage par Groupes : Société. Contact. Home. Femme."
        Me.CheckDisplayGroup.UseVisualStyleBackColor = True
        '
        'AddressBookOutlookImport
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(414, 414)
        Me.Controls.Add(Me.CheckDisplayGroup)
        Me.Controls.Add(Me.RadioButtonSelect)
        Me.Controls.Add(Me.LabelCount)
        Me.Controls.Add(Me.ListOutlookContact)
        Me.Controls.Add(Me.LabelTitle)
        Me.Controls.Add(Me.PictureOutlookLogo)
        Me.Controls.Add(Me.LayoutCommand)
        Me.Controls.Add(Me.RadioButtonAll)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "AddressBookOutlookImport"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choix d'import depuis MS Office Outlook"
        Me.LayoutCommand.ResumeLayout(False)
        CType(Me.PictureOutlookLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadioButtonAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSelect As System.Windows.Forms.RadioButton
    Friend WithEvents LayoutCommand As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PictureOutlookLogo As System.Windows.Forms.PictureBox
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents ListOutlookContact As System.Windows.Forms.ListView
    Friend WithEvents ColumnLastname As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnFirstname As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnCompany As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageListContact As System.Windows.Forms.ImageList
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents ButtonInfo As System.Windows.Forms.Button
    Friend WithEvents CheckDisplayGroup As System.Windows.Forms.CheckBox

End Class
