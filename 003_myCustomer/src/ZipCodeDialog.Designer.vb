<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZipCodeDialog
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
    'Elle peut être modifiée avec le Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZipCodeDialog))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim LegendItem1 As System.Windows.Forms.DataVisualization.Charting.LegendItem = New System.Windows.Forms.DataVisualization.Charting.LegendItem()
        Dim LegendItem2 As System.Windows.Forms.DataVisualization.Charting.LegendItem = New System.Windows.Forms.DataVisualization.Charting.LegendItem()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.TableLayoutCommand = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ToolTipLanguage = New System.Windows.Forms.ToolTip(Me.components)
        Me.LinkZipCodFile = New System.Windows.Forms.LinkLabel()
        Me.ToolZipCod = New System.Windows.Forms.ToolStrip()
        Me.ToolLabelZipCod = New System.Windows.Forms.ToolStripLabel()
        Me.ToolZipCodSearch = New System.Windows.Forms.ToolStripButton()
        Me.ToolZipCodMap = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolZipCodMapGoogle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolZipCodMapRequest = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolZipCodSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolZipCodClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolZipCodSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolZipCodExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolZipCodImport = New System.Windows.Forms.ToolStripSplitButton()
        Me.CSVFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolZipCodSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolZipCodDisplayColumn = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolZipCodDisplayColumnCity = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolZipCodDisplayColumnRegion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolZipCodDisplayColumnCountry = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolZipCodMultiChange = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolZipCodMultiChangeRegion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolZipCodMultiChangeCountry = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolZipCodSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolZipCodUpper = New System.Windows.Forms.ToolStripDropDownButton()
        Me.OptionMenuUpCaseCity = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionMenuUpCaseRegion = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionMenuUpCaseCountry = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolZipCodcounter = New System.Windows.Forms.ToolStripLabel()
        Me.DataGridZipCod = New System.Windows.Forms.DataGridView()
        Me.ColZipcod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRegion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCountry = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RadioButtonRegion = New System.Windows.Forms.RadioButton()
        Me.RadioButtonCountry = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSubRegion = New System.Windows.Forms.RadioButton()
        Me.ChartDataZip = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.SplitContainerZip = New System.Windows.Forms.SplitContainer()
        Me.PanelCommand = New System.Windows.Forms.Panel()
        Me.RadioButtonCity = New System.Windows.Forms.RadioButton()
        Me.StatusInfobar = New System.Windows.Forms.StatusStrip()
        Me.StatusInfoErrorButton = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusInfoLabel = New System.Windows.Forms.ToolStripLabel()
        Me.TableLayoutCommand.SuspendLayout()
        Me.ToolZipCod.SuspendLayout()
        CType(Me.DataGridZipCod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartDataZip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerZip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerZip.Panel1.SuspendLayout()
        Me.SplitContainerZip.Panel2.SuspendLayout()
        Me.SplitContainerZip.SuspendLayout()
        Me.PanelCommand.SuspendLayout()
        Me.StatusInfobar.SuspendLayout()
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
        Me.TableLayoutCommand.Location = New System.Drawing.Point(58, 53)
        Me.TableLayoutCommand.Name = "TableLayoutCommand"
        Me.TableLayoutCommand.RowCount = 1
        Me.TableLayoutCommand.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutCommand.Size = New System.Drawing.Size(200, 40)
        Me.TableLayoutCommand.TabIndex = 1
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OK_Button.Enabled = False
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Image = CType(resources.GetObject("OK_Button.Image"), System.Drawing.Image)
        Me.OK_Button.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OK_Button.Location = New System.Drawing.Point(5, 5)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(90, 30)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Valider"
        Me.OK_Button.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.ButtonFace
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
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'LinkZipCodFile
        '
        Me.LinkZipCodFile.AutoEllipsis = True
        Me.LinkZipCodFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinkZipCodFile.Location = New System.Drawing.Point(0, 0)
        Me.LinkZipCodFile.Name = "LinkZipCodFile"
        Me.LinkZipCodFile.Size = New System.Drawing.Size(260, 13)
        Me.LinkZipCodFile.TabIndex = 67
        Me.ToolTipLanguage.SetToolTip(Me.LinkZipCodFile, "Fichier de la base des codes postaux")
        '
        'ToolZipCod
        '
        Me.ToolZipCod.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolZipCod.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolLabelZipCod, Me.ToolZipCodSearch, Me.ToolZipCodMap, Me.ToolZipCodSeparator1, Me.ToolZipCodClear, Me.ToolZipCodSeparator2, Me.ToolZipCodExport, Me.ToolZipCodImport, Me.ToolZipCodSeparator3, Me.ToolZipCodDisplayColumn, Me.ToolZipCodMultiChange, Me.ToolZipCodSeparator4, Me.ToolZipCodUpper, Me.ToolZipCodcounter})
        Me.ToolZipCod.Location = New System.Drawing.Point(0, 0)
        Me.ToolZipCod.Name = "ToolZipCod"
        Me.ToolZipCod.Size = New System.Drawing.Size(738, 25)
        Me.ToolZipCod.TabIndex = 3
        '
        'ToolLabelZipCod
        '
        Me.ToolLabelZipCod.Name = "ToolLabelZipCod"
        Me.ToolLabelZipCod.Size = New System.Drawing.Size(132, 22)
        Me.ToolLabelZipCod.Text = "Liste des Codes Postaux"
        '
        'ToolZipCodSearch
        '
        Me.ToolZipCodSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolZipCodSearch.Enabled = False
        Me.ToolZipCodSearch.Image = My.Resources.Resources.Search
        Me.ToolZipCodSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolZipCodSearch.Name = "ToolZipCodSearch"
        Me.ToolZipCodSearch.Size = New System.Drawing.Size(23, 22)
        Me.ToolZipCodSearch.Text = "Rechercher"
        Me.ToolZipCodSearch.ToolTipText = "Rechercher une information dans le tableau"
        '
        'ToolZipCodMap
        '
        Me.ToolZipCodMap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolZipCodMap.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolZipCodMapGoogle, Me.ToolZipCodMapRequest})
        Me.ToolZipCodMap.Enabled = False
        Me.ToolZipCodMap.Image = My.Resources.Resources.markerRed
        Me.ToolZipCodMap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolZipCodMap.Name = "ToolZipCodMap"
        Me.ToolZipCodMap.Size = New System.Drawing.Size(32, 22)
        Me.ToolZipCodMap.ToolTipText = "Localisation sur plan"
        '
        'ToolZipCodMapGoogle
        '
        Me.ToolZipCodMapGoogle.Name = "ToolZipCodMapGoogle"
        Me.ToolZipCodMapGoogle.Size = New System.Drawing.Size(207, 22)
        Me.ToolZipCodMapGoogle.Text = "&Google Maps..."
        '
        'ToolZipCodMapRequest
        '
        Me.ToolZipCodMapRequest.Name = "ToolZipCodMapRequest"
        Me.ToolZipCodMapRequest.Size = New System.Drawing.Size(207, 22)
        Me.ToolZipCodMapRequest.Text = "&Map Request - FRANCE..."
        '
        'ToolZipCodSeparator1
        '
        Me.ToolZipCodSeparator1.Name = "ToolZipCodSeparator1"
        Me.ToolZipCodSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolZipCodClear
        '
        Me.ToolZipCodClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolZipCodClear.Enabled = False
        Me.ToolZipCodClear.Image = CType(resources.GetObject("ToolZipCodClear.Image"), System.Drawing.Image)
        Me.ToolZipCodClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolZipCodClear.Name = "ToolZipCodClear"
        Me.ToolZipCodClear.Size = New System.Drawing.Size(23, 22)
        Me.ToolZipCodClear.ToolTipText = "Vider entièrement le tableau..."
        '
        'ToolZipCodSeparator2
        '
        Me.ToolZipCodSeparator2.Name = "ToolZipCodSeparator2"
        Me.ToolZipCodSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolZipCodExport
        '
        Me.ToolZipCodExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolZipCodExport.Enabled = False
        Me.ToolZipCodExport.Image = My.Resources.Resources.dataExport
        Me.ToolZipCodExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolZipCodExport.Name = "ToolZipCodExport"
        Me.ToolZipCodExport.Size = New System.Drawing.Size(23, 22)
        Me.ToolZipCodExport.ToolTipText = "Exporter vers un fichier CSV..."
        '
        'ToolZipCodImport
        '
        Me.ToolZipCodImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolZipCodImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CSVFormatToolStripMenuItem, Me.TSVToolStripMenuItem})
        Me.ToolZipCodImport.Image = My.Resources.Resources.dataImport
        Me.ToolZipCodImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolZipCodImport.Name = "ToolZipCodImport"
        Me.ToolZipCodImport.Size = New System.Drawing.Size(32, 22)
        Me.ToolZipCodImport.ToolTipText = "Importer depuis un fichier CSV ou TSV..."
        '
        'CSVFormatToolStripMenuItem
        '
        Me.CSVFormatToolStripMenuItem.Name = "CSVFormatToolStripMenuItem"
        Me.CSVFormatToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CSVFormatToolStripMenuItem.Text = "&CSV format..."
        '
        'TSVToolStripMenuItem
        '
        Me.TSVToolStripMenuItem.Name = "TSVToolStripMenuItem"
        Me.TSVToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.TSVToolStripMenuItem.Text = "&TSV format..."
        '
        'ToolZipCodSeparator3
        '
        Me.ToolZipCodSeparator3.Name = "ToolZipCodSeparator3"
        Me.ToolZipCodSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolZipCodDisplayColumn
        '
        Me.ToolZipCodDisplayColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolZipCodDisplayColumn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolZipCodDisplayColumnCity, Me.ToolZipCodDisplayColumnRegion, Me.ToolZipCodDisplayColumnCountry})
        Me.ToolZipCodDisplayColumn.Image = My.Resources.Resources.table
        Me.ToolZipCodDisplayColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolZipCodDisplayColumn.Name = "ToolZipCodDisplayColumn"
        Me.ToolZipCodDisplayColumn.Size = New System.Drawing.Size(32, 22)
        Me.ToolZipCodDisplayColumn.Text = "Affichage colonne"
        Me.ToolZipCodDisplayColumn.ToolTipText = "Affichager ou masquer une colonne"
        '
        'ToolZipCodDisplayColumnCity
        '
        Me.ToolZipCodDisplayColumnCity.Checked = True
        Me.ToolZipCodDisplayColumnCity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolZipCodDisplayColumnCity.Name = "ToolZipCodDisplayColumnCity"
        Me.ToolZipCodDisplayColumnCity.Size = New System.Drawing.Size(111, 22)
        Me.ToolZipCodDisplayColumnCity.Text = "&Ville"
        '
        'ToolZipCodDisplayColumnRegion
        '
        Me.ToolZipCodDisplayColumnRegion.Checked = True
        Me.ToolZipCodDisplayColumnRegion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolZipCodDisplayColumnRegion.Name = "ToolZipCodDisplayColumnRegion"
        Me.ToolZipCodDisplayColumnRegion.Size = New System.Drawing.Size(111, 22)
        Me.ToolZipCodDisplayColumnRegion.Text = "&Région"
        '
        'ToolZipCodDisplayColumnCountry
        '
        Me.ToolZipCodDisplayColumnCountry.Checked = True
        Me.ToolZipCodDisplayColumnCountry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolZipCodDisplayColumnCountry.Name = "ToolZipCodDisplayColumnCountry"
        Me.ToolZipCodDisplayColumnCountry.Size = New System.Drawing.Size(111, 22)
        Me.ToolZipCodDisplayColumnCountry.Text = "&Pays"
        '
        'ToolZipCodMultiChange
        '
        Me.ToolZipCodMultiChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolZipCodMultiChange.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolZipCodMultiChangeRegion, Me.ToolZipCodMultiChangeCountry})
        Me.ToolZipCodMultiChange.Image = My.Resources.Resources.ItemEdit
        Me.ToolZipCodMultiChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolZipCodMultiChange.Name = "ToolZipCodMultiChange"
        Me.ToolZipCodMultiChange.Size = New System.Drawing.Size(32, 22)
        Me.ToolZipCodMultiChange.Text = "Modifier"
        Me.ToolZipCodMultiChange.ToolTipText = "Modification de plusieurs items"
        '
        'ToolZipCodMultiChangeRegion
        '
        Me.ToolZipCodMultiChangeRegion.Name = "ToolZipCodMultiChangeRegion"
        Me.ToolZipCodMultiChangeRegion.Size = New System.Drawing.Size(120, 22)
        Me.ToolZipCodMultiChangeRegion.Text = "&Région..."
        '
        'ToolZipCodMultiChangeCountry
        '
        Me.ToolZipCodMultiChangeCountry.Name = "ToolZipCodMultiChangeCountry"
        Me.ToolZipCodMultiChangeCountry.Size = New System.Drawing.Size(120, 22)
        Me.ToolZipCodMultiChangeCountry.Text = "&Pays..."
        '
        'ToolZipCodSeparator4
        '
        Me.ToolZipCodSeparator4.Name = "ToolZipCodSeparator4"
        Me.ToolZipCodSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolZipCodUpper
        '
        Me.ToolZipCodUpper.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolZipCodUpper.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionMenuUpCaseCity, Me.OptionMenuUpCaseRegion, Me.OptionMenuUpCaseCountry})
        Me.ToolZipCodUpper.Image = CType(resources.GetObject("ToolZipCodUpper.Image"), System.Drawing.Image)
        Me.ToolZipCodUpper.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolZipCodUpper.Name = "ToolZipCodUpper"
        Me.ToolZipCodUpper.Size = New System.Drawing.Size(29, 22)
        Me.ToolZipCodUpper.Text = "Option"
        Me.ToolZipCodUpper.ToolTipText = "Mise en majuscules par défaut à l'enregistrement"
        '
        'OptionMenuUpCaseCity
        '
        Me.OptionMenuUpCaseCity.Checked = True
        Me.OptionMenuUpCaseCity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OptionMenuUpCaseCity.Name = "OptionMenuUpCaseCity"
        Me.OptionMenuUpCaseCity.Size = New System.Drawing.Size(116, 22)
        Me.OptionMenuUpCaseCity.Text = "&VILLE"
        Me.OptionMenuUpCaseCity.ToolTipText = "Enregistrement en Majuscules des Villes"
        '
        'OptionMenuUpCaseRegion
        '
        Me.OptionMenuUpCaseRegion.Checked = True
        Me.OptionMenuUpCaseRegion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OptionMenuUpCaseRegion.Name = "OptionMenuUpCaseRegion"
        Me.OptionMenuUpCaseRegion.Size = New System.Drawing.Size(116, 22)
        Me.OptionMenuUpCaseRegion.Text = "&REGION"
        Me.OptionMenuUpCaseRegion.ToolTipText = "Enregistrement en Majuscules des Région"
        '
        'OptionMenuUpCaseCountry
        '
        Me.OptionMenuUpCaseCountry.Checked = True
        Me.OptionMenuUpCaseCountry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OptionMenuUpCaseCountry.Name = "OptionMenuUpCaseCountry"
        Me.OptionMenuUpCaseCountry.Size = New System.Drawing.Size(116, 22)
        Me.OptionMenuUpCaseCountry.Text = "&PAYS"
        Me.OptionMenuUpCaseCountry.ToolTipText = "Enregistrement en Majuscules des Pays"
        '
        'ToolZipCodcounter
        '
        Me.ToolZipCodcounter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolZipCodcounter.Name = "ToolZipCodcounter"
        Me.ToolZipCodcounter.Size = New System.Drawing.Size(13, 22)
        Me.ToolZipCodcounter.Text = "0"
        Me.ToolZipCodcounter.ToolTipText = "Nombre total de codes postaux affichés"
        '
        'DataGridZipCod
        '
        Me.DataGridZipCod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridZipCod.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridZipCod.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColZipcod, Me.ColCity, Me.ColRegion, Me.ColCountry})
        Me.DataGridZipCod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridZipCod.Location = New System.Drawing.Point(0, 0)
        Me.DataGridZipCod.Name = "DataGridZipCod"
        Me.DataGridZipCod.RowTemplate.Height = 24
        Me.DataGridZipCod.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridZipCod.Size = New System.Drawing.Size(461, 451)
        Me.DataGridZipCod.TabIndex = 60
        '
        'ColZipcod
        '
        Me.ColZipcod.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ColZipcod.Frozen = True
        Me.ColZipcod.HeaderText = "Code Postal"
        Me.ColZipcod.MinimumWidth = 100
        Me.ColZipcod.Name = "ColZipcod"
        '
        'ColCity
        '
        Me.ColCity.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ColCity.HeaderText = "Ville"
        Me.ColCity.MinimumWidth = 100
        Me.ColCity.Name = "ColCity"
        '
        'ColRegion
        '
        Me.ColRegion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ColRegion.HeaderText = "Dépt./Région"
        Me.ColRegion.MinimumWidth = 100
        Me.ColRegion.Name = "ColRegion"
        '
        'ColCountry
        '
        Me.ColCountry.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ColCountry.HeaderText = "Pays"
        Me.ColCountry.MinimumWidth = 100
        Me.ColCountry.Name = "ColCountry"
        '
        'RadioButtonRegion
        '
        Me.RadioButtonRegion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonRegion.AutoEllipsis = True
        Me.RadioButtonRegion.Location = New System.Drawing.Point(13, 27)
        Me.RadioButtonRegion.Margin = New System.Windows.Forms.Padding(2)
        Me.RadioButtonRegion.Name = "RadioButtonRegion"
        Me.RadioButtonRegion.Size = New System.Drawing.Size(102, 19)
        Me.RadioButtonRegion.TabIndex = 62
        Me.RadioButtonRegion.TabStop = True
        Me.RadioButtonRegion.Text = "Région"
        Me.RadioButtonRegion.UseVisualStyleBackColor = True
        '
        'RadioButtonCountry
        '
        Me.RadioButtonCountry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonCountry.AutoEllipsis = True
        Me.RadioButtonCountry.Checked = True
        Me.RadioButtonCountry.Location = New System.Drawing.Point(131, 4)
        Me.RadioButtonCountry.Margin = New System.Windows.Forms.Padding(2)
        Me.RadioButtonCountry.Name = "RadioButtonCountry"
        Me.RadioButtonCountry.Size = New System.Drawing.Size(119, 19)
        Me.RadioButtonCountry.TabIndex = 63
        Me.RadioButtonCountry.TabStop = True
        Me.RadioButtonCountry.Text = "Pays"
        Me.RadioButtonCountry.UseVisualStyleBackColor = True
        '
        'RadioButtonSubRegion
        '
        Me.RadioButtonSubRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonSubRegion.AutoEllipsis = True
        Me.RadioButtonSubRegion.Location = New System.Drawing.Point(131, 27)
        Me.RadioButtonSubRegion.Margin = New System.Windows.Forms.Padding(2)
        Me.RadioButtonSubRegion.Name = "RadioButtonSubRegion"
        Me.RadioButtonSubRegion.Size = New System.Drawing.Size(119, 19)
        Me.RadioButtonSubRegion.TabIndex = 65
        Me.RadioButtonSubRegion.TabStop = True
        Me.RadioButtonSubRegion.Text = "Département"
        Me.RadioButtonSubRegion.UseVisualStyleBackColor = True
        '
        'ChartDataZip
        '
        Me.ChartDataZip.BackColor = System.Drawing.Color.Transparent
        Me.ChartDataZip.BorderlineColor = System.Drawing.Color.Black
        Me.ChartDataZip.BorderlineWidth = 0
        ChartArea1.BackColor = System.Drawing.Color.Transparent
        ChartArea1.BorderWidth = 0
        ChartArea1.Name = "ChartAreaZipCod"
        Me.ChartDataZip.ChartAreas.Add(ChartArea1)
        Me.ChartDataZip.Dock = System.Windows.Forms.DockStyle.Fill
        Legend1.BackColor = System.Drawing.Color.Transparent
        Legend1.BorderWidth = 0
        LegendItem1.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        LegendItem1.Name = "FRANCE"
        LegendItem2.Color = System.Drawing.Color.Red
        LegendItem2.Name = "ESPAGNE"
        Legend1.CustomItems.Add(LegendItem1)
        Legend1.CustomItems.Add(LegendItem2)
        Legend1.ItemColumnSpacing = 30
        Legend1.Name = "theLegend"
        Legend1.TextWrapThreshold = 20
        Me.ChartDataZip.Legends.Add(Legend1)
        Me.ChartDataZip.Location = New System.Drawing.Point(0, 13)
        Me.ChartDataZip.Margin = New System.Windows.Forms.Padding(0)
        Me.ChartDataZip.Name = "ChartDataZip"
        Me.ChartDataZip.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Pastel
        Series1.ChartArea = "ChartAreaZipCod"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Pie
        Series1.IsVisibleInLegend = False
        Series1.Legend = "theLegend"
        Series1.Name = "SeriesTypeZipCod"
        Me.ChartDataZip.Series.Add(Series1)
        Me.ChartDataZip.Size = New System.Drawing.Size(260, 343)
        Me.ChartDataZip.TabIndex = 66
        Title1.Name = "TitleGraphZipCod"
        Me.ChartDataZip.Titles.Add(Title1)
        '
        'SplitContainerZip
        '
        Me.SplitContainerZip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainerZip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerZip.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainerZip.Name = "SplitContainerZip"
        '
        'SplitContainerZip.Panel1
        '
        Me.SplitContainerZip.Panel1.Controls.Add(Me.DataGridZipCod)
        Me.SplitContainerZip.Panel1MinSize = 100
        '
        'SplitContainerZip.Panel2
        '
        Me.SplitContainerZip.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainerZip.Panel2.Controls.Add(Me.ChartDataZip)
        Me.SplitContainerZip.Panel2.Controls.Add(Me.PanelCommand)
        Me.SplitContainerZip.Panel2.Controls.Add(Me.LinkZipCodFile)
        Me.SplitContainerZip.Panel2MinSize = 250
        Me.SplitContainerZip.Size = New System.Drawing.Size(738, 455)
        Me.SplitContainerZip.SplitterDistance = 465
        Me.SplitContainerZip.SplitterWidth = 9
        Me.SplitContainerZip.TabIndex = 67
        Me.SplitContainerZip.TabStop = False
        '
        'PanelCommand
        '
        Me.PanelCommand.Controls.Add(Me.RadioButtonCity)
        Me.PanelCommand.Controls.Add(Me.RadioButtonRegion)
        Me.PanelCommand.Controls.Add(Me.RadioButtonSubRegion)
        Me.PanelCommand.Controls.Add(Me.TableLayoutCommand)
        Me.PanelCommand.Controls.Add(Me.RadioButtonCountry)
        Me.PanelCommand.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelCommand.Location = New System.Drawing.Point(0, 356)
        Me.PanelCommand.Name = "PanelCommand"
        Me.PanelCommand.Size = New System.Drawing.Size(260, 95)
        Me.PanelCommand.TabIndex = 69
        '
        'RadioButtonCity
        '
        Me.RadioButtonCity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadioButtonCity.AutoEllipsis = True
        Me.RadioButtonCity.Location = New System.Drawing.Point(13, 4)
        Me.RadioButtonCity.Margin = New System.Windows.Forms.Padding(2)
        Me.RadioButtonCity.Name = "RadioButtonCity"
        Me.RadioButtonCity.Size = New System.Drawing.Size(102, 19)
        Me.RadioButtonCity.TabIndex = 68
        Me.RadioButtonCity.TabStop = True
        Me.RadioButtonCity.Text = "Ville"
        Me.RadioButtonCity.UseVisualStyleBackColor = True
        '
        'StatusInfobar
        '
        Me.StatusInfobar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusInfoErrorButton, Me.StatusInfoLabel})
        Me.StatusInfobar.Location = New System.Drawing.Point(0, 480)
        Me.StatusInfobar.Name = "StatusInfobar"
        Me.StatusInfobar.Size = New System.Drawing.Size(738, 22)
        Me.StatusInfobar.TabIndex = 68
        '
        'StatusInfoErrorButton
        '
        Me.StatusInfoErrorButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StatusInfoErrorButton.Enabled = False
        Me.StatusInfoErrorButton.Image = CType(resources.GetObject("StatusInfoErrorButton.Image"), System.Drawing.Image)
        Me.StatusInfoErrorButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StatusInfoErrorButton.Name = "StatusInfoErrorButton"
        Me.StatusInfoErrorButton.Size = New System.Drawing.Size(16, 17)
        Me.StatusInfoErrorButton.ToolTipText = "Affichage des dernières erreurs survenues à l'exécution du programme..."
        '
        'StatusInfoLabel
        '
        Me.StatusInfoLabel.Name = "StatusInfoLabel"
        Me.StatusInfoLabel.Size = New System.Drawing.Size(91, 20)
        Me.StatusInfoLabel.Text = "                            "
        '
        'ZipCodeDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(738, 502)
        Me.Controls.Add(Me.SplitContainerZip)
        Me.Controls.Add(Me.ToolZipCod)
        Me.Controls.Add(Me.StatusInfobar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(754, 300)
        Me.Name = "ZipCodeDialog"
        Me.Text = "Gestionnaire des Codes Postaux"
        Me.TableLayoutCommand.ResumeLayout(False)
        Me.ToolZipCod.ResumeLayout(False)
        Me.ToolZipCod.PerformLayout()
        CType(Me.DataGridZipCod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartDataZip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerZip.Panel1.ResumeLayout(False)
        Me.SplitContainerZip.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerZip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerZip.ResumeLayout(False)
        Me.PanelCommand.ResumeLayout(False)
        Me.StatusInfobar.ResumeLayout(False)
        Me.StatusInfobar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutCommand As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ToolTipLanguage As System.Windows.Forms.ToolTip
    Friend WithEvents ToolZipCod As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolLabelZipCod As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolZipCodClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolZipCodSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataGridZipCod As System.Windows.Forms.DataGridView
    Friend WithEvents ToolZipCodExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolZipCodImport As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents TSVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CSVFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolZipCodSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolZipCodUpper As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents OptionMenuUpCaseCity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionMenuUpCaseRegion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionMenuUpCaseCountry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RadioButtonRegion As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCountry As System.Windows.Forms.RadioButton
    Friend WithEvents ChartDataZip As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents RadioButtonSubRegion As System.Windows.Forms.RadioButton
    Friend WithEvents SplitContainerZip As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolZipCodSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolZipCodMultiChange As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolZipCodMultiChangeRegion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolZipCodMultiChangeCountry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColZipcod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRegion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCountry As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolZipCodDisplayColumn As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolZipCodDisplayColumnCity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolZipCodDisplayColumnRegion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolZipCodDisplayColumnCountry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolZipCodcounter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents LinkZipCodFile As System.Windows.Forms.LinkLabel
    Friend WithEvents RadioButtonCity As System.Windows.Forms.RadioButton
    Friend WithEvents ToolZipCodMap As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolZipCodSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolZipCodMapGoogle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolZipCodMapRequest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolZipCodSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents PanelCommand As System.Windows.Forms.Panel
    Friend WithEvents StatusInfobar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusInfoErrorButton As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusInfoLabel As System.Windows.Forms.ToolStripLabel
End Class
