<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AddressBookRestore
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Identification interne du Fichier", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Dates Internes à la Base", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Dates affichées par Windows", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Nombre d'enregistrements", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Identifiant", ""}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Créée le", ""}, -1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Modifiée le", ""}, -1)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Créé le", ""}, -1)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Modifié le", ""}, -1)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Accédé le", ""}, -1)
        Dim ListViewGroup5 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Sauvegardes par Rotation", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup6 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Sauvegardes Mensuelles", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup7 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Détails sur la base de données sélectionnée", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup8 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Dates", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup9 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Nombre d'enregistrements", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Titre", ""}, -1)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Notes", ""}, -1)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Licence", ""}, -1)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Sauvegarde", ""}, -1)
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Créée le", ""}, -1)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Modifiée le", ""}, -1)
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Accédé le", ""}, -1)
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"# Contact", "0"}, -1)
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"# Société", "0"}, -1)
        Dim ListViewGroup10 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Autres informations", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup11 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Compteurs", System.Windows.Forms.HorizontalAlignment.Left)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddressBookRestore))
        Me.RadioButtonRestoreDBlist = New System.Windows.Forms.RadioButton()
        Me.RadioButtonRestoreTheDB = New System.Windows.Forms.RadioButton()
        Me.ListDatabase = New System.Windows.Forms.ListBox()
        Me.FolderDbText = New System.Windows.Forms.TextBox()
        Me.ButtonFolderDB = New System.Windows.Forms.Button()
        Me.ListViewInfoDBrestore = New System.Windows.Forms.ListView()
        Me.ColumnInformation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutCommand = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonHelp = New System.Windows.Forms.Button()
        Me.ListViewRestore = New System.Windows.Forms.ListView()
        Me.ColumnTypeDB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnIndexBackup = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnDateWindows = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabControlRestore = New System.Windows.Forms.TabControl()
        Me.TabPageDirectory = New System.Windows.Forms.TabPage()
        Me.ListViewInfoDB = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPageRestore = New System.Windows.Forms.TabPage()
        Me.LabelFileInfo = New System.Windows.Forms.Label()
        Me.LabelFileSelect = New System.Windows.Forms.Label()
        Me.ListViewCountDB = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        Me.TableLayoutCommand.SuspendLayout()
        Me.TabControlRestore.SuspendLayout()
        Me.TabPageDirectory.SuspendLayout()
        Me.TabPageRestore.SuspendLayout()
        Me.StatusInfobar.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioButtonRestoreDBlist
        '
        Me.RadioButtonRestoreDBlist.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonRestoreDBlist.Checked = True
        Me.RadioButtonRestoreDBlist.Location = New System.Drawing.Point(27, 8)
        Me.RadioButtonRestoreDBlist.Name = "RadioButtonRestoreDBlist"
        Me.RadioButtonRestoreDBlist.Size = New System.Drawing.Size(507, 16)
        Me.RadioButtonRestoreDBlist.TabIndex = 0
        Me.RadioButtonRestoreDBlist.TabStop = True
        Me.RadioButtonRestoreDBlist.Text = "Restauration depuis une Base déjà ouverte"
        Me.RadioButtonRestoreDBlist.UseVisualStyleBackColor = True
        '
        'RadioButtonRestoreTheDB
        '
        Me.RadioButtonRestoreTheDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonRestoreTheDB.Location = New System.Drawing.Point(27, 103)
        Me.RadioButtonRestoreTheDB.Name = "RadioButtonRestoreTheDB"
        Me.RadioButtonRestoreTheDB.Size = New System.Drawing.Size(507, 17)
        Me.RadioButtonRestoreTheDB.TabIndex = 1
        Me.RadioButtonRestoreTheDB.Text = "Restauration depuis le dossier d'une Base particulière"
        Me.RadioButtonRestoreTheDB.UseVisualStyleBackColor = True
        '
        'ListDatabase
        '
        Me.ListDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListDatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListDatabase.FormattingEnabled = True
        Me.ListDatabase.Location = New System.Drawing.Point(45, 28)
        Me.ListDatabase.Name = "ListDatabase"
        Me.ListDatabase.Size = New System.Drawing.Size(489, 67)
        Me.ListDatabase.Sorted = True
        Me.ListDatabase.TabIndex = 2
        '
        'FolderDbText
        '
        Me.FolderDbText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FolderDbText.Location = New System.Drawing.Point(45, 126)
        Me.FolderDbText.Name = "FolderDbText"
        Me.FolderDbText.ReadOnly = True
        Me.FolderDbText.Size = New System.Drawing.Size(458, 20)
        Me.FolderDbText.TabIndex = 34
        '
        'ButtonFolderDB
        '
        Me.ButtonFolderDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonFolderDB.Enabled = False
        Me.ButtonFolderDB.FlatAppearance.BorderSize = 0
        Me.ButtonFolderDB.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonFolderDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonFolderDB.Image = My.Resources.Resources.folder
        Me.ButtonFolderDB.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonFolderDB.Location = New System.Drawing.Point(509, 126)
        Me.ButtonFolderDB.Name = "ButtonFolderDB"
        Me.ButtonFolderDB.Size = New System.Drawing.Size(25, 22)
        Me.ButtonFolderDB.TabIndex = 35
        Me.ToolTipLanguage.SetToolTip(Me.ButtonFolderDB, "Sélection du répertoire de la base à restaurer")
        Me.ButtonFolderDB.UseVisualStyleBackColor = True
        '
        'ListViewInfoDBrestore
        '
        Me.ListViewInfoDBrestore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewInfoDBrestore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewInfoDBrestore.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnInformation, Me.ColumnValue})
        Me.ListViewInfoDBrestore.Enabled = False
        Me.ListViewInfoDBrestore.FullRowSelect = True
        Me.ListViewInfoDBrestore.GridLines = True
        ListViewGroup1.Header = "Identification interne du Fichier"
        ListViewGroup1.Name = "ListViewGroupInfo"
        ListViewGroup2.Header = "Dates Internes à la Base"
        ListViewGroup2.Name = "ListViewGroupDate"
        ListViewGroup3.Header = "Dates affichées par Windows"
        ListViewGroup3.Name = "ListViewGroupDateSystem"
        ListViewGroup4.Header = "Nombre d'enregistrements"
        ListViewGroup4.Name = "ListViewGroupCount"
        Me.ListViewInfoDBrestore.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4})
        Me.ListViewInfoDBrestore.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        ListViewItem1.Group = ListViewGroup1
        ListViewItem2.Group = ListViewGroup2
        ListViewItem3.Group = ListViewGroup2
        ListViewItem4.Group = ListViewGroup3
        ListViewItem5.Group = ListViewGroup3
        ListViewItem6.Group = ListViewGroup3
        Me.ListViewInfoDBrestore.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6})
        Me.ListViewInfoDBrestore.Location = New System.Drawing.Point(272, 30)
        Me.ListViewInfoDBrestore.MultiSelect = False
        Me.ListViewInfoDBrestore.Name = "ListViewInfoDBrestore"
        Me.ListViewInfoDBrestore.ShowItemToolTips = True
        Me.ListViewInfoDBrestore.Size = New System.Drawing.Size(262, 183)
        Me.ListViewInfoDBrestore.TabIndex = 39
        Me.ListViewInfoDBrestore.UseCompatibleStateImageBehavior = False
        Me.ListViewInfoDBrestore.View = System.Windows.Forms.View.Details
        '
        'ColumnInformation
        '
        Me.ColumnInformation.Text = "Information"
        Me.ColumnInformation.Width = 90
        '
        'ColumnValue
        '
        Me.ColumnValue.Text = "Valeur"
        Me.ColumnValue.Width = 150
        '
        'TableLayoutCommand
        '
        Me.TableLayoutCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutCommand.ColumnCount = 2
        Me.TableLayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.Controls.Add(Me.ButtonOK, 0, 0)
        Me.TableLayoutCommand.Controls.Add(Me.ButtonCancel, 1, 0)
        Me.TableLayoutCommand.Location = New System.Drawing.Point(355, 467)
        Me.TableLayoutCommand.Name = "TableLayoutCommand"
        Me.TableLayoutCommand.RowCount = 1
        Me.TableLayoutCommand.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.Size = New System.Drawing.Size(200, 40)
        Me.TableLayoutCommand.TabIndex = 42
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonOK.AutoSize = True
        Me.ButtonOK.Enabled = False
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOK.Image = My.Resources.Resources.Yes
        Me.ButtonOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonOK.Location = New System.Drawing.Point(5, 5)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(90, 30)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "Restaurer"
        Me.ButtonOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonOK, "Après confirmation, lance la restauration")
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonCancel.AutoSize = True
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonCancel.Image = My.Resources.Resources.Cancel
        Me.ButtonCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCancel.Location = New System.Drawing.Point(105, 5)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(90, 30)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "Fermer"
        Me.ButtonCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonCancel, "Quitte l'écran")
        '
        'ButtonHelp
        '
        Me.ButtonHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonHelp.Image = My.Resources.Resources.IcoHelp
        Me.ButtonHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHelp.Location = New System.Drawing.Point(9, 472)
        Me.ButtonHelp.Name = "ButtonHelp"
        Me.ButtonHelp.Size = New System.Drawing.Size(90, 30)
        Me.ButtonHelp.TabIndex = 45
        Me.ButtonHelp.Text = "Aide"
        Me.ButtonHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTipLanguage.SetToolTip(Me.ButtonHelp, "Affiche l'aide dédiée à cet écran")
        Me.ButtonHelp.Visible = False
        '
        'ListViewRestore
        '
        Me.ListViewRestore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListViewRestore.CheckBoxes = True
        Me.ListViewRestore.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnTypeDB, Me.ColumnIndexBackup, Me.ColumnDateWindows})
        Me.ListViewRestore.Enabled = False
        Me.ListViewRestore.FullRowSelect = True
        Me.ListViewRestore.GridLines = True
        ListViewGroup5.Header = "Sauvegardes par Rotation"
        ListViewGroup5.Name = "ListViewGroupCurrent"
        ListViewGroup6.Header = "Sauvegardes Mensuelles"
        ListViewGroup6.Name = "ListViewGroupMonth"
        Me.ListViewRestore.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup5, ListViewGroup6})
        Me.ListViewRestore.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewRestore.HideSelection = False
        Me.ListViewRestore.Location = New System.Drawing.Point(8, 30)
        Me.ListViewRestore.MultiSelect = False
        Me.ListViewRestore.Name = "ListViewRestore"
        Me.ListViewRestore.ShowItemToolTips = True
        Me.ListViewRestore.Size = New System.Drawing.Size(258, 394)
        Me.ListViewRestore.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewRestore.TabIndex = 43
        Me.ListViewRestore.UseCompatibleStateImageBehavior = False
        Me.ListViewRestore.View = System.Windows.Forms.View.Details
        '
        'ColumnTypeDB
        '
        Me.ColumnTypeDB.Width = 90
        '
        'ColumnIndexBackup
        '
        Me.ColumnIndexBackup.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnDateWindows
        '
        Me.ColumnDateWindows.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnDateWindows.Width = 80
        '
        'TabControlRestore
        '
        Me.TabControlRestore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlRestore.Controls.Add(Me.TabPageDirectory)
        Me.TabControlRestore.Controls.Add(Me.TabPageRestore)
        Me.TabControlRestore.Location = New System.Drawing.Point(5, 5)
        Me.TabControlRestore.Margin = New System.Windows.Forms.Padding(5)
        Me.TabControlRestore.Name = "TabControlRestore"
        Me.TabControlRestore.SelectedIndex = 0
        Me.TabControlRestore.Size = New System.Drawing.Size(550, 458)
        Me.TabControlRestore.TabIndex = 44
        '
        'TabPageDirectory
        '
        Me.TabPageDirectory.Controls.Add(Me.ListViewInfoDB)
        Me.TabPageDirectory.Controls.Add(Me.RadioButtonRestoreDBlist)
        Me.TabPageDirectory.Controls.Add(Me.ButtonFolderDB)
        Me.TabPageDirectory.Controls.Add(Me.FolderDbText)
        Me.TabPageDirectory.Controls.Add(Me.RadioButtonRestoreTheDB)
        Me.TabPageDirectory.Controls.Add(Me.ListDatabase)
        Me.TabPageDirectory.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDirectory.Margin = New System.Windows.Forms.Padding(5)
        Me.TabPageDirectory.Name = "TabPageDirectory"
        Me.TabPageDirectory.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPageDirectory.Size = New System.Drawing.Size(542, 432)
        Me.TabPageDirectory.TabIndex = 0
        Me.TabPageDirectory.Text = "Sélection du Dossier des Sauvegardes"
        Me.TabPageDirectory.UseVisualStyleBackColor = True
        '
        'ListViewInfoDB
        '
        Me.ListViewInfoDB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewInfoDB.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        ListViewGroup7.Header = "Détails sur la base de données sélectionnée"
        ListViewGroup7.Name = "ListViewGroupInfo"
        ListViewGroup8.Header = "Dates"
        ListViewGroup8.Name = "ListViewGroupDate"
        ListViewGroup9.Header = "Nombre d'enregistrements"
        ListViewGroup9.Name = "ListViewGroupCount"
        Me.ListViewInfoDB.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup7, ListViewGroup8, ListViewGroup9})
        Me.ListViewInfoDB.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        ListViewItem7.Group = ListViewGroup7
        ListViewItem8.Group = ListViewGroup7
        ListViewItem9.Group = ListViewGroup7
        ListViewItem10.Group = ListViewGroup7
        ListViewItem11.Group = ListViewGroup8
        ListViewItem12.Group = ListViewGroup8
        ListViewItem13.Group = ListViewGroup8
        ListViewItem14.Group = ListViewGroup9
        ListViewItem15.Group = ListViewGroup9
        Me.ListViewInfoDB.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13, ListViewItem14, ListViewItem15})
        Me.ListViewInfoDB.Location = New System.Drawing.Point(5, 153)
        Me.ListViewInfoDB.MultiSelect = False
        Me.ListViewInfoDB.Name = "ListViewInfoDB"
        Me.ListViewInfoDB.ShowItemToolTips = True
        Me.ListViewInfoDB.Size = New System.Drawing.Size(532, 274)
        Me.ListViewInfoDB.TabIndex = 39
        Me.ListViewInfoDB.UseCompatibleStateImageBehavior = False
        Me.ListViewInfoDB.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Information"
        Me.ColumnHeader1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Valeur"
        Me.ColumnHeader2.Width = 400
        '
        'TabPageRestore
        '
        Me.TabPageRestore.Controls.Add(Me.LabelFileInfo)
        Me.TabPageRestore.Controls.Add(Me.LabelFileSelect)
        Me.TabPageRestore.Controls.Add(Me.ListViewCountDB)
        Me.TabPageRestore.Controls.Add(Me.ListViewRestore)
        Me.TabPageRestore.Controls.Add(Me.ListViewInfoDBrestore)
        Me.TabPageRestore.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRestore.Margin = New System.Windows.Forms.Padding(5)
        Me.TabPageRestore.Name = "TabPageRestore"
        Me.TabPageRestore.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPageRestore.Size = New System.Drawing.Size(542, 432)
        Me.TabPageRestore.TabIndex = 1
        Me.TabPageRestore.Text = "Sélection du Fichier à Restaurer"
        Me.TabPageRestore.UseVisualStyleBackColor = True
        '
        'LabelFileInfo
        '
        Me.LabelFileInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFileInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFileInfo.Image = My.Resources.Resources.IcoInfo
        Me.LabelFileInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelFileInfo.Location = New System.Drawing.Point(272, 6)
        Me.LabelFileInfo.Name = "LabelFileInfo"
        Me.LabelFileInfo.Size = New System.Drawing.Size(262, 18)
        Me.LabelFileInfo.TabIndex = 46
        Me.LabelFileInfo.Text = "Information sur la Base Sélectionnée"
        Me.LabelFileInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelFileSelect
        '
        Me.LabelFileSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFileSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFileSelect.Image = My.Resources.Resources.save
        Me.LabelFileSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelFileSelect.Location = New System.Drawing.Point(8, 6)
        Me.LabelFileSelect.Name = "LabelFileSelect"
        Me.LabelFileSelect.Size = New System.Drawing.Size(258, 18)
        Me.LabelFileSelect.TabIndex = 45
        Me.LabelFileSelect.Text = "Cochez les Bases à Restaurer"
        Me.LabelFileSelect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListViewCountDB
        '
        Me.ListViewCountDB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewCountDB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewCountDB.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        ListViewGroup10.Header = "Autres informations"
        ListViewGroup10.Name = "ListViewGroupInfo"
        ListViewGroup11.Header = "Compteurs"
        ListViewGroup11.Name = "ListViewGroupCount"
        Me.ListViewCountDB.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup10, ListViewGroup11})
        Me.ListViewCountDB.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewCountDB.Location = New System.Drawing.Point(272, 219)
        Me.ListViewCountDB.MultiSelect = False
        Me.ListViewCountDB.Name = "ListViewCountDB"
        Me.ListViewCountDB.ShowItemToolTips = True
        Me.ListViewCountDB.Size = New System.Drawing.Size(262, 205)
        Me.ListViewCountDB.TabIndex = 44
        Me.ListViewCountDB.UseCompatibleStateImageBehavior = False
        Me.ListViewCountDB.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Information"
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Valeur"
        Me.ColumnHeader4.Width = 170
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Location = New System.Drawing.Point(5, 510)
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(550, 22)
        Me.StatusInfobar.SizingGrip = False
        Me.StatusInfobar.TabIndex = 78
        '
        'StatusInfoErrorButton
        '
        Me.StatusInfoErrorButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StatusInfoErrorButton.Enabled = False
        Me.StatusInfoErrorButton.Image = CType(resources.GetObject("StatusInfoErrorButton.Image"), System.Drawing.Image)
        Me.StatusInfoErrorButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StatusInfoErrorButton.Name = "StatusInfoErrorButton"
        Me.StatusInfoErrorButton.Size = New System.Drawing.Size(16, 17)
        Me.StatusInfoErrorButton.Text = "Erreur"
        Me.StatusInfoErrorButton.ToolTipText = "Affichage des dernières erreurs survenues à l'exécution du programme..."
        '
        'StatusInfoLabel
        '
        Me.StatusInfoLabel.Name = "StatusInfoLabel"
        Me.StatusInfoLabel.Size = New System.Drawing.Size(91, 20)
        Me.StatusInfoLabel.Text = "                            "
        '
        'AddressBookRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(560, 537)
        Me.Controls.Add(Me.StatusInfobar)
        Me.Controls.Add(Me.ButtonHelp)
        Me.Controls.Add(Me.TabControlRestore)
        Me.Controls.Add(Me.TableLayoutCommand)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "AddressBookRestore"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Text = "Restauration d'une Sauvegarde"
        Me.TableLayoutCommand.ResumeLayout(False)
        Me.TableLayoutCommand.PerformLayout()
        Me.TabControlRestore.ResumeLayout(False)
        Me.TabPageDirectory.ResumeLayout(False)
        Me.TabPageDirectory.PerformLayout()
        Me.TabPageRestore.ResumeLayout(False)
        Me.StatusInfobar.ResumeLayout(False)
        Me.StatusInfobar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioButtonRestoreDBlist As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRestoreTheDB As System.Windows.Forms.RadioButton
    Friend WithEvents ListDatabase As System.Windows.Forms.ListBox
    Friend WithEvents FolderDbText As System.Windows.Forms.TextBox
    Friend WithEvents ButtonFolderDB As System.Windows.Forms.Button
    Friend WithEvents ListViewInfoDBrestore As System.Windows.Forms.ListView
    Friend WithEvents ColumnInformation As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableLayoutCommand As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents ListViewRestore As System.Windows.Forms.ListView
    Friend WithEvents TabControlRestore As System.Windows.Forms.TabControl
    Friend WithEvents TabPageDirectory As System.Windows.Forms.TabPage
    Friend WithEvents TabPageRestore As System.Windows.Forms.TabPage
    Friend WithEvents ListViewInfoDB As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnTypeDB As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnIndexBackup As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnDateWindows As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListViewCountDB As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LabelFileSelect As System.Windows.Forms.Label
    Friend WithEvents LabelFileInfo As System.Windows.Forms.Label
    Friend WithEvents ButtonHelp As System.Windows.Forms.Button
    Friend WithEvents StatusInfobar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusInfoErrorButton As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusInfoLabel As System.Windows.Forms.ToolStripLabel
End Class
