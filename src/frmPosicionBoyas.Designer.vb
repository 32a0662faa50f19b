<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosicionBoyas
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPosicionBoyas))
        Me.MetroShell1 = New DevComponents.DotNetBar.Metro.MetroShell()
        Me.MetroTabPanel1 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.cmbProveedoresMapas = New System.Windows.Forms.ComboBox()
        Me.MiMapa = New GMap.NET.WindowsForms.GMapControl()
        Me.MetroTabPanel2 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.dgvResultados = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.tabGraficas = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.lblSep1 = New DevComponents.DotNetBar.LabelItem()
        Me.lblSep2 = New DevComponents.DotNetBar.LabelItem()
        Me.btnExportar = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRecargarValores = New DevComponents.DotNetBar.ButtonItem()
        Me.tabDatos = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.tabTabla = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MicroChartItem1 = New DevComponents.DotNetBar.MicroChartItem()
        Me.MicroChartItem2 = New DevComponents.DotNetBar.MicroChartItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.MetroShell1.SuspendLayout()
        Me.MetroTabPanel1.SuspendLayout()
        Me.MetroTabPanel2.SuspendLayout()
        CType(Me.dgvResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MetroShell1
        '
        Me.MetroShell1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MetroShell1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.MetroShell1.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.MetroShell1.BackgroundStyle.BorderBottomWidth = 1
        Me.MetroShell1.BackgroundStyle.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.MetroShell1.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.MetroShell1.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.MetroShell1.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.MetroShell1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.MetroShell1.CaptionVisible = True
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel1)
        Me.MetroShell1.Controls.Add(Me.MetroTabPanel2)
        Me.MetroShell1.ForeColor = System.Drawing.Color.Black
        Me.MetroShell1.HelpButtonText = Nothing
        Me.MetroShell1.HelpButtonVisible = False
        Me.MetroShell1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabGraficas, Me.lblSep1, Me.lblSep2, Me.btnExportar, Me.LabelItem2, Me.btnRecargarValores, Me.tabDatos})
        Me.MetroShell1.KeyTipsFont = New System.Drawing.Font("Tahoma", 7.0!)
        Me.MetroShell1.Location = New System.Drawing.Point(-4, -26)
        Me.MetroShell1.Margin = New System.Windows.Forms.Padding(0)
        Me.MetroShell1.Name = "MetroShell1"
        Me.MetroShell1.Padding = New System.Windows.Forms.Padding(0, 2, 2, 2)
        Me.MetroShell1.QuickToolbarItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1})
        Me.MetroShell1.SettingsButtonVisible = False
        Me.MetroShell1.ShowIcon = False
        Me.MetroShell1.Size = New System.Drawing.Size(849, 555)
        '
        '
        '
        Me.MetroShell1.SystemText.MaximizeRibbonText = "&Maximize the Ribbon"
        Me.MetroShell1.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon"
        Me.MetroShell1.SystemText.QatAddItemText = "&Add to Quick Access Toolbar"
        Me.MetroShell1.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>"
        Me.MetroShell1.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar..."
        Me.MetroShell1.SystemText.QatDialogAddButton = "&Add >>"
        Me.MetroShell1.SystemText.QatDialogCancelButton = "Cancel"
        Me.MetroShell1.SystemText.QatDialogCaption = "Customize Quick Access Toolbar"
        Me.MetroShell1.SystemText.QatDialogCategoriesLabel = "&Choose commands from:"
        Me.MetroShell1.SystemText.QatDialogOkButton = "OK"
        Me.MetroShell1.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon"
        Me.MetroShell1.SystemText.QatDialogRemoveButton = "&Remove"
        Me.MetroShell1.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon"
        Me.MetroShell1.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon"
        Me.MetroShell1.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar"
        Me.MetroShell1.TabIndex = 0
        Me.MetroShell1.TabStripFont = New System.Drawing.Font("Segoe UI", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetroShell1.Text = "MetroShell1"
        '
        'MetroTabPanel1
        '
        Me.MetroTabPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MetroTabPanel1.Controls.Add(Me.cmbProveedoresMapas)
        Me.MetroTabPanel1.Controls.Add(Me.MiMapa)
        Me.MetroTabPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MetroTabPanel1.Location = New System.Drawing.Point(0, 69)
        Me.MetroTabPanel1.Name = "MetroTabPanel1"
        Me.MetroTabPanel1.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.MetroTabPanel1.Size = New System.Drawing.Size(847, 484)
        '
        '
        '
        Me.MetroTabPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.MetroTabPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.MetroTabPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTabPanel1.TabIndex = 1
        '
        'cmbProveedoresMapas
        '
        Me.cmbProveedoresMapas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbProveedoresMapas.BackColor = System.Drawing.Color.White
        Me.cmbProveedoresMapas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProveedoresMapas.Font = New System.Drawing.Font("Segoe Condensed", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbProveedoresMapas.ForeColor = System.Drawing.Color.Black
        Me.cmbProveedoresMapas.FormattingEnabled = True
        Me.cmbProveedoresMapas.Items.AddRange(New Object() {"Vacío", "ArcGIS World Topo", "ArcGIS World Terrain", "ArcGIS World Shaded", "Google Maps", "Bing Hybrid", "Bing Satellite", "Bing Map", "Google Satellite", "Google Hybrid", "Gooogle Terrain"})
        Me.cmbProveedoresMapas.Location = New System.Drawing.Point(667, 5)
        Me.cmbProveedoresMapas.Name = "cmbProveedoresMapas"
        Me.cmbProveedoresMapas.Size = New System.Drawing.Size(172, 23)
        Me.cmbProveedoresMapas.TabIndex = 192
        '
        'MiMapa
        '
        Me.MiMapa.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MiMapa.BackColor = System.Drawing.Color.White
        Me.MiMapa.Bearing = 0.0!
        Me.MiMapa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MiMapa.CanDragMap = True
        Me.MiMapa.EmptyTileColor = System.Drawing.Color.Gainsboro
        Me.MiMapa.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MiMapa.ForeColor = System.Drawing.Color.Black
        Me.MiMapa.GrayScaleMode = False
        Me.MiMapa.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShowHelperLines
        Me.MiMapa.LevelsKeepInMemmory = 5
        Me.MiMapa.Location = New System.Drawing.Point(3, 2)
        Me.MiMapa.MarkersEnabled = True
        Me.MiMapa.MaxZoom = 18
        Me.MiMapa.MinZoom = 2
        Me.MiMapa.MouseWheelZoomEnabled = True
        Me.MiMapa.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        Me.MiMapa.Name = "MiMapa"
        Me.MiMapa.NegativeMode = False
        Me.MiMapa.PolygonsEnabled = True
        Me.MiMapa.RetryLoadTile = 0
        Me.MiMapa.RoutesEnabled = True
        Me.MiMapa.ScaleMode = GMap.NET.WindowsForms.ScaleModes.[Integer]
        Me.MiMapa.SelectedAreaFillColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.MiMapa.ShowTileGridLines = False
        Me.MiMapa.Size = New System.Drawing.Size(844, 482)
        Me.MiMapa.TabIndex = 190
        Me.MiMapa.Zoom = 5.0R
        '
        'MetroTabPanel2
        '
        Me.MetroTabPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MetroTabPanel2.Controls.Add(Me.dgvResultados)
        Me.MetroTabPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MetroTabPanel2.Location = New System.Drawing.Point(2, 58)
        Me.MetroTabPanel2.Name = "MetroTabPanel2"
        Me.MetroTabPanel2.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.MetroTabPanel2.Size = New System.Drawing.Size(845, 495)
        '
        '
        '
        Me.MetroTabPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.MetroTabPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.MetroTabPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTabPanel2.TabIndex = 2
        Me.MetroTabPanel2.Visible = False
        '
        'dgvResultados
        '
        Me.dgvResultados.AllowUserToAddRows = False
        Me.dgvResultados.AllowUserToDeleteRows = False
        Me.dgvResultados.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResultados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvResultados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvResultados.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvResultados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvResultados.EnableHeadersVisualStyles = False
        Me.dgvResultados.GridColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.dgvResultados.Location = New System.Drawing.Point(3, 0)
        Me.dgvResultados.MultiSelect = False
        Me.dgvResultados.Name = "dgvResultados"
        Me.dgvResultados.ReadOnly = True
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResultados.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvResultados.Size = New System.Drawing.Size(839, 492)
        Me.dgvResultados.TabIndex = 5
        '
        'tabGraficas
        '
        Me.tabGraficas.Checked = True
        Me.tabGraficas.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.tabGraficas.Name = "tabGraficas"
        Me.tabGraficas.Panel = Me.MetroTabPanel1
        Me.tabGraficas.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(6)
        Me.tabGraficas.Text = "&POSICIONES"
        '
        'lblSep1
        '
        Me.lblSep1.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.lblSep1.Name = "lblSep1"
        Me.lblSep1.Tag = " "
        Me.lblSep1.Text = " "
        '
        'lblSep2
        '
        Me.lblSep2.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.lblSep2.Name = "lblSep2"
        Me.lblSep2.Tag = "                    "
        Me.lblSep2.Text = "  "
        '
        'btnExportar
        '
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Symbol = ChrW(&HF08B)
        Me.btnExportar.Text = "ButtonItem1"
        Me.btnExportar.Tooltip = "Exportar tabla"
        '
        'btnRecargarValores
        '
        Me.btnRecargarValores.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.btnRecargarValores.Name = "btnRecargarValores"
        Me.btnRecargarValores.Symbol = "58837"
        Me.btnRecargarValores.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnRecargarValores.Text = "ButtonItem1"
        Me.btnRecargarValores.Tooltip = "Recargar posiciones."
        '
        'tabDatos
        '
        Me.tabDatos.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.tabDatos.Name = "tabDatos"
        Me.tabDatos.Panel = Me.MetroTabPanel2
        Me.tabDatos.Text = "TABLA"
        '
        'tabTabla
        '
        Me.tabTabla.Checked = True
        Me.tabTabla.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.tabTabla.Name = "tabTabla"
        Me.tabTabla.Text = "&TABLA"
        '
        'MicroChartItem1
        '
        Me.MicroChartItem1.Name = "MicroChartItem1"
        '
        'MicroChartItem2
        '
        Me.MicroChartItem2.Name = "MicroChartItem2"
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.Text = "LabelItem1"
        '
        'LabelItem2
        '
        Me.LabelItem2.ForeColor = System.Drawing.Color.White
        Me.LabelItem2.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.LabelItem2.Name = "LabelItem2"
        Me.LabelItem2.PaddingRight = 12
        Me.LabelItem2.PaddingTop = 10
        Me.LabelItem2.Text = "Selección de mapas"
        Me.LabelItem2.TextLineAlignment = System.Drawing.StringAlignment.Far
        '
        'frmPosicionBoyas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BottomLeftCornerSize = 2
        Me.BottomRightCornerSize = 2
        Me.ClientSize = New System.Drawing.Size(841, 524)
        Me.Controls.Add(Me.MetroShell1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(160, 39)
        Me.Name = "frmPosicionBoyas"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "MetroForm"
        Me.TitleText = "Posición boyas"
        Me.TopLeftCornerSize = 0
        Me.TopRightCornerSize = 0
        Me.MetroShell1.ResumeLayout(False)
        Me.MetroShell1.PerformLayout()
        Me.MetroTabPanel1.ResumeLayout(False)
        Me.MetroTabPanel2.ResumeLayout(False)
        CType(Me.dgvResultados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MetroShell1 As DevComponents.DotNetBar.Metro.MetroShell
    Friend WithEvents MetroTabPanel1 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents tabGraficas As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents tabTabla As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents btnExportar As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MicroChartItem1 As DevComponents.DotNetBar.MicroChartItem
    Friend WithEvents MicroChartItem2 As DevComponents.DotNetBar.MicroChartItem
    Friend WithEvents lblSep1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lblSep2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btnRecargarValores As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MetroTabPanel2 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents tabDatos As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents dgvResultados As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents MiMapa As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents cmbProveedoresMapas As System.Windows.Forms.ComboBox
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
End Class
