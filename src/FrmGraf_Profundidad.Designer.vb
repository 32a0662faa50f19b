<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGraf_Profundidad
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGraf_Profundidad))
        Me.MetroShell1 = New DevComponents.DotNetBar.Metro.MetroShell()
        Me.MetroTabPanel2 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.dgvResultados = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.MetroTabPanel1 = New DevComponents.DotNetBar.Metro.MetroTabPanel()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.tabGraficas = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.tabTabla = New DevComponents.DotNetBar.Metro.MetroTabItem()
        Me.lblSep1 = New DevComponents.DotNetBar.LabelItem()
        Me.lblSep2 = New DevComponents.DotNetBar.LabelItem()
        Me.btnBorrar = New DevComponents.DotNetBar.ButtonItem()
        Me.btnImportar = New DevComponents.DotNetBar.ButtonItem()
        Me.btnExportar = New DevComponents.DotNetBar.ButtonItem()
        Me.btnPDF = New DevComponents.DotNetBar.ButtonItem()
        Me.lblFechaFija = New DevComponents.DotNetBar.LabelItem()
        Me.btnBigChart = New DevComponents.DotNetBar.ButtonItem()
        Me.btnChartType = New DevComponents.DotNetBar.ButtonItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MicroChartItem1 = New DevComponents.DotNetBar.MicroChartItem()
        Me.MicroChartItem2 = New DevComponents.DotNetBar.MicroChartItem()
        Me.MetroShell1.SuspendLayout()
        Me.MetroTabPanel2.SuspendLayout()
        CType(Me.dgvResultados, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.MetroShell1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabGraficas, Me.tabTabla, Me.lblSep1, Me.lblSep2, Me.btnBorrar, Me.btnImportar, Me.btnExportar, Me.btnPDF, Me.lblFechaFija, Me.btnBigChart, Me.btnChartType})
        Me.MetroShell1.KeyTipsFont = New System.Drawing.Font("Tahoma", 7.0!)
        Me.MetroShell1.Location = New System.Drawing.Point(-4, -26)
        Me.MetroShell1.Margin = New System.Windows.Forms.Padding(0)
        Me.MetroShell1.Name = "MetroShell1"
        Me.MetroShell1.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.MetroShell1.SettingsButtonVisible = False
        Me.MetroShell1.ShowIcon = False
        Me.MetroShell1.Size = New System.Drawing.Size(849, 551)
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
        'MetroTabPanel2
        '
        Me.MetroTabPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MetroTabPanel2.Controls.Add(Me.dgvResultados)
        Me.MetroTabPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MetroTabPanel2.Location = New System.Drawing.Point(0, 54)
        Me.MetroTabPanel2.Name = "MetroTabPanel2"
        Me.MetroTabPanel2.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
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
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResultados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvResultados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvResultados.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvResultados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvResultados.EnableHeadersVisualStyles = False
        Me.dgvResultados.GridColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.dgvResultados.Location = New System.Drawing.Point(3, 0)
        Me.dgvResultados.MultiSelect = False
        Me.dgvResultados.Name = "dgvResultados"
        Me.dgvResultados.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResultados.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvResultados.Size = New System.Drawing.Size(838, 494)
        Me.dgvResultados.TabIndex = 4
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
        ChartArea2.AxisY.IsReversed = True
        ChartArea2.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea2)
        Me.Chart1.Dock = System.Windows.Forms.DockStyle.Fill
        Legend2.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend2)
        Me.Chart1.Location = New System.Drawing.Point(3, 0)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Size = New System.Drawing.Size(838, 494)
        Me.Chart1.TabIndex = 2
        Me.Chart1.Text = "Chart1"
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
        'btnImportar
        '
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Symbol = ChrW(&HF090)
        Me.btnImportar.Text = "ButtonItem1"
        Me.btnImportar.Tooltip = "Importar"
        '
        'btnExportar
        '
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Symbol = ChrW(&HF0C5)
        Me.btnExportar.Text = "ButtonItem1"
        Me.btnExportar.Tooltip = "Guardar como"
        '
        'btnPDF
        '
        Me.btnPDF.Name = "btnPDF"
        Me.btnPDF.Symbol = ChrW(&HF1C1)
        Me.btnPDF.Text = "ButtonItem1"
        Me.btnPDF.Tooltip = "Exportar PDF"
        Me.btnPDF.Visible = False
        '
        'lblFechaFija
        '
        Me.lblFechaFija.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.lblFechaFija.Name = "lblFechaFija"
        Me.lblFechaFija.Text = "Fecha fija"
        '
        'btnBigChart
        '
        Me.btnBigChart.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.btnBigChart.Name = "btnBigChart"
        Me.btnBigChart.Symbol = ChrW(&HF0B2)
        Me.btnBigChart.Text = "ButtonItem1"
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
        '
        'MicroChartItem1
        '
        Me.MicroChartItem1.Name = "MicroChartItem1"
        '
        'MicroChartItem2
        '
        Me.MicroChartItem2.Name = "MicroChartItem2"
        '
        'frmGraf_Profundidad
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
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(160, 39)
        Me.Name = "frmGraf_Profundidad"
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
    Friend WithEvents btnChartType As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnBorrar As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnImportar As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnExportar As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnPDF As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents btnBigChart As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MicroChartItem1 As DevComponents.DotNetBar.MicroChartItem
    Friend WithEvents MicroChartItem2 As DevComponents.DotNetBar.MicroChartItem
    Friend WithEvents lblSep1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lblSep2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lblFechaFija As DevComponents.DotNetBar.LabelItem
End Class
