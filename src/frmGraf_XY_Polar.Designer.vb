<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGraf_XY_Polar
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.MetroShell1 = New DevComponents.DotNetBar.Metro.MetroShell()
        Me.MetroTabPanel2 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.dgvResultados = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.advResultados = New DevComponents.AdvTree.AdvTree()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.swVerTabla = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.MetroTabPanel1 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.tabGraficas = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.tabTabla = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.lblSep1 = New DevComponents.DotNetBar.LabelItem()
        Me.lblSep2 = New DevComponents.DotNetBar.LabelItem()
        Me.btnBorrar = New DevComponents.DotNetBar.ButtonItem()
        Me.btnExportar = New DevComponents.DotNetBar.ButtonItem()
        Me.btnBigChart = New DevComponents.DotNetBar.ButtonItem()
        Me.btnChartType = New DevComponents.DotNetBar.ButtonItem()
        Me.MetroShell1.SuspendLayout()
        Me.MetroTabPanel2.SuspendLayout()
        CType(Me.dgvResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.advResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MetroTabPanel1.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.MetroShell1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabGraficas, Me.tabTabla, Me.lblSep1, Me.lblSep2, Me.btnBorrar, Me.btnExportar, Me.btnBigChart, Me.btnChartType})
        Me.MetroShell1.KeyTipsFont = New System.Drawing.Font("Tahoma", 7.0!)
        Me.MetroShell1.Location = New System.Drawing.Point(-4, -26)
        Me.MetroShell1.Margin = New System.Windows.Forms.Padding(0)
        Me.MetroShell1.Name = "MetroShell1"
        Me.MetroShell1.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.MetroShell1.SettingsButtonVisible = False
        Me.MetroShell1.ShowIcon = False
        Me.MetroShell1.Size = New System.Drawing.Size(849, 551)
        Me.MetroShell1.TabIndex = 0
        Me.MetroShell1.TabStripFont = New System.Drawing.Font("Segoe UI", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetroShell1.Text = "MetroShell1"
        '
        'MetroTabPanel2
        '
        Me.MetroTabPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MetroTabPanel2.Controls.Add(Me.dgvResultados)
        Me.MetroTabPanel2.Controls.Add(Me.advResultados)
        Me.MetroTabPanel2.Controls.Add(Me.swVerTabla)
        Me.MetroTabPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MetroTabPanel2.Location = New System.Drawing.Point(0, 54)
        Me.MetroTabPanel2.Name = "MetroTabPanel2"
        Me.MetroTabPanel2.Padding = New System.Windows.Forms.Padding(3, 28, 3, 3)
        Me.MetroTabPanel2.Size = New System.Drawing.Size(844, 497)
        '
        '
        '
        Me.MetroTabPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTabPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTabPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTabPanel2.TabIndex = 2
        Me.MetroTabPanel2.Visible = False
        '
        'dgvResultados
        '
        Me.dgvResultados.AllowUserToAddRows = False
        Me.dgvResultados.AllowUserToDeleteRows = False
        Me.dgvResultados.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResultados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvResultados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvResultados.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvResultados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvResultados.EnableHeadersVisualStyles = False
        Me.dgvResultados.GridColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.dgvResultados.Location = New System.Drawing.Point(3, 28)
        Me.dgvResultados.MultiSelect = False
        Me.dgvResultados.Name = "dgvResultados"
        Me.dgvResultados.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResultados.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvResultados.Size = New System.Drawing.Size(838, 466)
        Me.dgvResultados.TabIndex = 4
        Me.dgvResultados.Visible = False
        '
        'advResultados
        '
        Me.advResultados.BackColor = System.Drawing.Color.White
        Me.advResultados.BackgroundStyle.Class = "TreeBorderKey"
        Me.advResultados.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.advResultados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.advResultados.ForeColor = System.Drawing.Color.Black
        Me.advResultados.Location = New System.Drawing.Point(3, 28)
        Me.advResultados.Name = "advResultados"
        Me.advResultados.NodesConnector = Me.NodeConnector1
        Me.advResultados.NodeStyle = Me.ElementStyle1
        Me.advResultados.PathSeparator = ";"
        Me.advResultados.View = DevComponents.AdvTree.eView.Tile
        Me.advResultados.Size = New System.Drawing.Size(838, 466)
        Me.advResultados.Styles.Add(Me.ElementStyle1)
        Me.advResultados.TabIndex = 3
        Me.advResultados.Text = "Estadísticos"
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'swVerTabla
        '
        '
        '
        '
        Me.swVerTabla.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.swVerTabla.ForeColor = System.Drawing.Color.Black
        Me.swVerTabla.Location = New System.Drawing.Point(3, 3)
        Me.swVerTabla.Name = "swVerTabla"
        Me.swVerTabla.OffText = "ESTADÍSTICOS"
        Me.swVerTabla.OnText = "TABLA"
        Me.swVerTabla.Size = New System.Drawing.Size(130, 21)
        Me.swVerTabla.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.swVerTabla.TabIndex = 1
        '
        'MetroTabPanel1
        '
        Me.MetroTabPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MetroTabPanel1.Controls.Add(Me.Chart1)
        Me.MetroTabPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MetroTabPanel1.Location = New System.Drawing.Point(0, 54)
        Me.MetroTabPanel1.Name = "MetroTabPanel1"
        Me.MetroTabPanel1.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.MetroTabPanel1.Size = New System.Drawing.Size(844, 497)
        '
        '
        '
        Me.MetroTabPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTabPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTabPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroTabPanel1.TabIndex = 1
        '
        'Chart1
        '
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.Dock = System.Windows.Forms.DockStyle.Fill
        Legend1.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Location = New System.Drawing.Point(3, 0)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Size = New System.Drawing.Size(838, 494)
        Me.Chart1.TabIndex = 2
        Me.Chart1.Text = "Chart1"
        Title1.Name = "Title1"
        Me.Chart1.Titles.Add(Title1)
        '
        'tabGraficas
        '
        Me.tabGraficas.Checked = True
        Me.tabGraficas.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.tabGraficas.Name = "tabGraficas"
        Me.tabGraficas.Panel = Me.MetroTabPanel1
        Me.tabGraficas.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(6)
        Me.tabGraficas.Text = "&GRÁFICOS"
        '
        'tabTabla
        '
        Me.tabTabla.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.tabTabla.Name = "tabTabla"
        Me.tabTabla.Panel = Me.MetroTabPanel2
        Me.tabTabla.Text = "&TABLA"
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
        'btnBorrar
        '
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Symbol = ChrW(&HF1F8)
        Me.btnBorrar.Text = "ButtonItem1"
        Me.btnBorrar.Tooltip = "Borrar"
        Me.btnBorrar.Visible = False
        '
        'btnExportar
        '
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Symbol = ChrW(&HF0C5)
        Me.btnExportar.Text = "ButtonItem1"
        Me.btnExportar.Tooltip = "Guardar como"
        '
        'btnBigChart
        '
        Me.btnBigChart.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.btnBigChart.Name = "btnBigChart"
        Me.btnBigChart.Symbol = ChrW(&HF0B2)
        Me.btnBigChart.Text = "ButtonItem1"
        Me.btnBigChart.Tooltip = "Ampliar gráfico"
        '
        'btnChartType
        '
        Me.btnChartType.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.btnChartType.Name = "btnChartType"
        Me.btnChartType.PopupSide = DevComponents.DotNetBar.ePopupSide.Bottom
        Me.btnChartType.PopupType = DevComponents.DotNetBar.ePopupType.ToolBar
        Me.btnChartType.PopupWidth = 400
        Me.btnChartType.Symbol = ChrW(&HF080)
        Me.btnChartType.Text = "ButtonItem3"
        Me.btnChartType.Tooltip = "Tipo de gráfico"
        '
        'frmGraf_XY_Polar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BottomLeftCornerSize = 2
        Me.BottomRightCornerSize = 2
        Me.ClientSize = New System.Drawing.Size(841, 520)
        Me.Controls.Add(Me.MetroShell1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(160, 39)
        Me.Name = "frmGraf_XY_Polar"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "MetroForm"
        Me.TitleText = "mm"
        Me.TopLeftCornerSize = 0
        Me.TopRightCornerSize = 0
        Me.MetroShell1.ResumeLayout(False)
        Me.MetroShell1.PerformLayout()
        Me.MetroTabPanel2.ResumeLayout(False)
        CType(Me.dgvResultados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.advResultados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MetroTabPanel1.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MetroShell1 As DevComponents.DotNetBar.Metro.MetroShell
    Friend WithEvents MetroTabPanel1 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents MetroTabPanel2 As DevComponents.DotNetBar.Metro.MetroTabPanel
    Friend WithEvents tabGraficas As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents tabTabla As DevComponents.DotNetBar.Metro.MetroTabItem
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents dgvResultados As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents advResultados As DevComponents.AdvTree.AdvTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents swVerTabla As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents btnChartType As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnBorrar As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnExportar As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnBigChart As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lblSep1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lblSep2 As DevComponents.DotNetBar.LabelItem
End Class
