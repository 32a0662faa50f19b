Partial Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Metro = New DevComponents.DotNetBar.Metro.MetroShell()
        Me.btnMSM = New DevComponents.DotNetBar.ButtonItem()
        Me.btnConfEscritorio = New DevComponents.DotNetBar.ButtonItem()
        Me.btnLimites = New DevComponents.DotNetBar.ButtonItem()
        Me.btnSuperGrid = New DevComponents.DotNetBar.ButtonItem()
        Me.btnImagenes = New DevComponents.DotNetBar.ButtonItem()
        Me.btnPosicion = New DevComponents.DotNetBar.ButtonItem()
        Me.btnConexionBBDD = New DevComponents.DotNetBar.ButtonItem()
        Me.btnUsuarios = New DevComponents.DotNetBar.ButtonItem()
        Me.btnUsuarioAdd = New DevComponents.DotNetBar.ButtonItem()
        Me.btnUsuarioChange = New DevComponents.DotNetBar.ButtonItem()
        Me.btnAddEstacion = New DevComponents.DotNetBar.ButtonItem()
        Me.btnExportarBBDD = New DevComponents.DotNetBar.ButtonItem()
        Me.lblFechaHora = New DevComponents.DotNetBar.LabelItem()
        Me.label_de_separacion = New DevComponents.DotNetBar.LabelItem()
        Me.btnAbrirFrmGraficoVacio = New DevComponents.DotNetBar.ButtonItem()
        Me.btnOrdenarCascada = New DevComponents.DotNetBar.ButtonItem()
        Me.btnOrdenarCuadros = New DevComponents.DotNetBar.ButtonItem()
        Me.lblTimerOn = New DevComponents.DotNetBar.LabelItem()
        Me.btnCerrarTodo = New DevComponents.DotNetBar.ButtonItem()
        Me.btnListaFormsMDI = New DevComponents.DotNetBar.ButtonItem()
        Me.MetroStatusBar1 = New DevComponents.DotNetBar.Metro.MetroStatusBar()
        Me.lblReady = New DevComponents.DotNetBar.LabelItem()
        Me.MicroChartItem1 = New DevComponents.DotNetBar.MicroChartItem()
        Me.advEstaciones = New DevComponents.AdvTree.AdvTree()
        Me.NodoInicial = New DevComponents.AdvTree.Node()
        Me.Style_Titulo_advTree = New DevComponents.DotNetBar.ElementStyle()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle3 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle4 = New DevComponents.DotNetBar.ElementStyle()
        Me.ProgressBarX2 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.pnlInferior = New DevComponents.DotNetBar.PanelEx()
        Me.chkDireccionCartesiana = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.lblVersionSoftware = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.chkADCP_9graficas = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkMostrarPtosGraficas = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.lblInfo = New DevComponents.DotNetBar.LabelX()
        Me.lblUltimasHoras = New DevComponents.DotNetBar.LabelX()
        Me.sldHoras = New DevComponents.DotNetBar.Controls.Slider()
        Me.nudMuestreo = New DevComponents.Editors.IntegerInput()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.btnActualizarNuevo = New DevComponents.DotNetBar.ButtonX()
        Me.lblMuestreo = New DevComponents.DotNetBar.LabelX()
        Me.swOnOff = New DevComponents.DotNetBar.Controls.SwitchButton()
        Me.chkAhora = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btnFechaFin = New DevComponents.DotNetBar.ButtonX()
        Me.btnFechaIni = New DevComponents.DotNetBar.ButtonX()
        Me.dtiFechaFin = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.dtiFechaIni = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.btnRecargarTodo = New DevComponents.DotNetBar.ButtonX()
        Me.btnCargarConf = New DevComponents.DotNetBar.ButtonX()
        Me.btnGuardarConf = New DevComponents.DotNetBar.ButtonX()
        Me.chkMarcarOperaciones = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkCTD_9graficas = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.pnlLateral = New DevComponents.DotNetBar.PanelEx()
        Me.pbarArriba = New System.Windows.Forms.Label()
        Me.pbarAbajo = New System.Windows.Forms.Label()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.StyleManager1 = New DevComponents.DotNetBar.StyleManager(Me.components)
        Me.tmrClock = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRecargar = New System.Windows.Forms.Timer(Me.components)
        Me.pnlProgresoAbriendoEstaciones = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.advEstaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInferior.SuspendLayout()
        CType(Me.nudMuestreo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtiFechaFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtiFechaIni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLateral.SuspendLayout()
        Me.pnlProgresoAbriendoEstaciones.SuspendLayout()
        Me.SuspendLayout()
        '
        'Metro
        '
        Me.Metro.BackColor = System.Drawing.Color.White
        Me.Metro.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Metro.CaptionVisible = True
        Me.Metro.Dock = System.Windows.Forms.DockStyle.Top
        Me.Metro.ForeColor = System.Drawing.Color.Black
        Me.Metro.HelpButtonText = Nothing
        Me.Metro.HelpButtonVisible = False
        Me.Metro.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnMSM, Me.btnConfEscritorio, Me.btnLimites, Me.btnSuperGrid, Me.btnImagenes, Me.btnPosicion, Me.btnConexionBBDD, Me.btnUsuarios, Me.btnAddEstacion, Me.btnExportarBBDD, Me.lblFechaHora, Me.label_de_separacion, Me.btnAbrirFrmGraficoVacio, Me.btnOrdenarCascada, Me.btnOrdenarCuadros, Me.lblTimerOn, Me.btnCerrarTodo})
        Me.Metro.KeyTipsFont = New System.Drawing.Font("Tahoma", 7.0!)
        Me.Metro.Location = New System.Drawing.Point(1, 1)
        Me.Metro.Name = "Metro"
        Me.Metro.QuickToolbarItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnListaFormsMDI})
        Me.Metro.SettingsButtonVisible = False
        Me.Metro.ShowIcon = False
        Me.Metro.Size = New System.Drawing.Size(1219, 90)
        Me.Metro.SystemText.MaximizeRibbonText = "&Maximize the Ribbon"
        Me.Metro.SystemText.MinimizeRibbonText = "Mi&nimize the Ribbon"
        Me.Metro.SystemText.QatAddItemText = "&Add to Quick Access Toolbar"
        Me.Metro.SystemText.QatCustomizeMenuLabel = "<b>Customize Quick Access Toolbar</b>"
        Me.Metro.SystemText.QatCustomizeText = "&Customize Quick Access Toolbar..."
        Me.Metro.SystemText.QatDialogAddButton = "&Add >>"
        Me.Metro.SystemText.QatDialogCancelButton = "Cancel"
        Me.Metro.SystemText.QatDialogCaption = "Customize Quick Access Toolbar"
        Me.Metro.SystemText.QatDialogCategoriesLabel = "&Choose commands from:"
        Me.Metro.SystemText.QatDialogOkButton = "OK"
        Me.Metro.SystemText.QatDialogPlacementCheckbox = "&Place Quick Access Toolbar below the Ribbon"
        Me.Metro.SystemText.QatDialogRemoveButton = "&Remove"
        Me.Metro.SystemText.QatPlaceAboveRibbonText = "&Place Quick Access Toolbar above the Ribbon"
        Me.Metro.SystemText.QatPlaceBelowRibbonText = "&Place Quick Access Toolbar below the Ribbon"
        Me.Metro.SystemText.QatRemoveItemText = "&Remove from Quick Access Toolbar"
        Me.Metro.TabIndex = 0
        Me.Metro.TabStripFont = New System.Drawing.Font("Segoe UI", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Metro.Text = "MetroShell1"
        Me.Metro.UseCustomizeDialog = False
        '
        'btnMSM
        '
        Me.btnMSM.Name = "btnMSM"
        Me.btnMSM.Symbol = ChrW(&HF13D)
        Me.btnMSM.Text = "ButtonItem2"
        '
        'btnConfEscritorio
        '
        Me.btnConfEscritorio.Name = "btnConfEscritorio"
        Me.btnConfEscritorio.Symbol = ChrW(&HF013)
        Me.btnConfEscritorio.Text = "ButtonItem4"
        '
        'btnLimites
        '
        Me.btnLimites.Name = "btnLimites"
        Me.btnLimites.Symbol = ChrW(&HF085)
        '
        'btnSuperGrid
        '
        Me.btnSuperGrid.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnSuperGrid.Name = "btnSuperGrid"
        Me.btnSuperGrid.Symbol = ChrW(&HF0CE)
        Me.btnSuperGrid.Text = "ButtonItem6"
        '
        'btnImagenes
        '
        Me.btnImagenes.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnImagenes.Name = "btnImagenes"
        Me.btnImagenes.Symbol = "58386"
        Me.btnImagenes.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnImagenes.Text = "ButtonItem7"
        Me.btnImagenes.Visible = False
        '
        'btnPosicion
        '
        Me.btnPosicion.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnPosicion.Name = "btnPosicion"
        Me.btnPosicion.Symbol = "59572"
        Me.btnPosicion.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnPosicion.Text = "ButtonItem5"
        '
        'btnConexionBBDD
        '
        Me.btnConexionBBDD.Name = "btnConexionBBDD"
        Me.btnConexionBBDD.Symbol = ChrW(&HF1C0)
        Me.btnConexionBBDD.Text = "ButtonItem9"
        Me.btnConexionBBDD.Tooltip = "Conexión base de datos"
        '
        'btnUsuarios
        '
        Me.btnUsuarios.Name = "btnUsuarios"
        Me.btnUsuarios.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnUsuarioAdd, Me.btnUsuarioChange})
        Me.btnUsuarios.Symbol = "59603"
        Me.btnUsuarios.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnUsuarios.Text = "ButtonItem9"
        Me.btnUsuarios.Visible = False
        '
        'btnUsuarioAdd
        '
        Me.btnUsuarioAdd.Name = "btnUsuarioAdd"
        Me.btnUsuarioAdd.Symbol = "59390"
        Me.btnUsuarioAdd.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnUsuarioAdd.Text = "Añadir usuario"
        '
        'btnUsuarioChange
        '
        Me.btnUsuarioChange.Name = "btnUsuarioChange"
        Me.btnUsuarioChange.Symbol = "59389"
        Me.btnUsuarioChange.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnUsuarioChange.Text = "Cambiar de usuario"
        '
        'btnAddEstacion
        '
        Me.btnAddEstacion.Name = "btnAddEstacion"
        Me.btnAddEstacion.Symbol = ChrW(&HF0E8)
        Me.btnAddEstacion.Text = "ButtonItem4"
        '
        'btnExportarBBDD
        '
        Me.btnExportarBBDD.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnExportarBBDD.Name = "btnExportarBBDD"
        Me.btnExportarBBDD.Symbol = "59549"
        Me.btnExportarBBDD.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnExportarBBDD.Text = "ButtonItem1"
        '
        'lblFechaHora
        '
        Me.lblFechaHora.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFechaHora.ForeColor = System.Drawing.Color.White
        Me.lblFechaHora.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.lblFechaHora.Name = "lblFechaHora"
        Me.lblFechaHora.Text = "17:00:00 01-Enero-2019"
        Me.lblFechaHora.TextAlignment = System.Drawing.StringAlignment.Far
        Me.lblFechaHora.Width = 500
        '
        'label_de_separacion
        '
        Me.label_de_separacion.Name = "label_de_separacion"
        Me.label_de_separacion.Text = "                       "
        '
        'btnAbrirFrmGraficoVacio
        '
        Me.btnAbrirFrmGraficoVacio.Name = "btnAbrirFrmGraficoVacio"
        Me.btnAbrirFrmGraficoVacio.Symbol = ChrW(&HF1FE)
        Me.btnAbrirFrmGraficoVacio.Text = "ButtonItem3"
        Me.btnAbrirFrmGraficoVacio.Tooltip = "Importar archivo .msm"
        '
        'btnOrdenarCascada
        '
        Me.btnOrdenarCascada.Name = "btnOrdenarCascada"
        Me.btnOrdenarCascada.Symbol = "58401"
        Me.btnOrdenarCascada.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnOrdenarCascada.Text = "Cascada"
        Me.btnOrdenarCascada.Tooltip = "Ordenar ventanas en cascada"
        '
        'btnOrdenarCuadros
        '
        Me.btnOrdenarCuadros.Name = "btnOrdenarCuadros"
        Me.btnOrdenarCuadros.Symbol = ChrW(&HF009)
        Me.btnOrdenarCuadros.Text = "ButtonItem2"
        Me.btnOrdenarCuadros.Tooltip = "Ordenar ventanas en mosaico"
        '
        'lblTimerOn
        '
        Me.lblTimerOn.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.lblTimerOn.Name = "lblTimerOn"
        Me.lblTimerOn.Symbol = ChrW(&HF017)
        Me.lblTimerOn.SymbolColor = System.Drawing.Color.Yellow
        Me.lblTimerOn.Text = "                              "
        Me.lblTimerOn.TextLineAlignment = System.Drawing.StringAlignment.Far
        Me.lblTimerOn.Visible = False
        '
        'btnCerrarTodo
        '
        Me.btnCerrarTodo.Name = "btnCerrarTodo"
        Me.btnCerrarTodo.Symbol = "59608"
        Me.btnCerrarTodo.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnCerrarTodo.Text = "ButtonItem1"
        Me.btnCerrarTodo.Tooltip = "Cerrar ventanas de gráficos"
        '
        'btnListaFormsMDI
        '
        Me.btnListaFormsMDI.AutoExpandOnClick = True
        Me.btnListaFormsMDI.Name = "btnListaFormsMDI"
        Me.btnListaFormsMDI.Text = "Ventanas activas :"
        '
        'MetroStatusBar1
        '
        Me.MetroStatusBar1.BackColor = System.Drawing.Color.White
        Me.MetroStatusBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroStatusBar1.ContainerControlProcessDialogKey = True
        Me.MetroStatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.MetroStatusBar1.DragDropSupport = True
        Me.MetroStatusBar1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetroStatusBar1.ForeColor = System.Drawing.Color.Black
        Me.MetroStatusBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lblReady})
        Me.MetroStatusBar1.Location = New System.Drawing.Point(1, 579)
        Me.MetroStatusBar1.Name = "MetroStatusBar1"
        Me.MetroStatusBar1.Size = New System.Drawing.Size(1219, 24)
        Me.MetroStatusBar1.TabIndex = 1
        Me.MetroStatusBar1.Text = "MetroStatusBar1"
        '
        'lblReady
        '
        Me.lblReady.Name = "lblReady"
        Me.lblReady.Stretch = True
        Me.lblReady.Text = "Listo"
        '
        'MicroChartItem1
        '
        Me.MicroChartItem1.Name = "MicroChartItem1"
        '
        'advEstaciones
        '
        Me.advEstaciones.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.advEstaciones.AllowDrop = True
        Me.advEstaciones.AllowExternalDrop = False
        Me.advEstaciones.AllowUserToResizeColumns = False
        Me.advEstaciones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.advEstaciones.BackColor = System.Drawing.Color.White
        Me.advEstaciones.BackgroundStyle.Class = "TreeBorderKey"
        Me.advEstaciones.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.advEstaciones.DragDropEnabled = False
        Me.advEstaciones.DragDropNodeCopyEnabled = False
        Me.advEstaciones.ExpandButtonType = DevComponents.AdvTree.eExpandButtonType.Ellipse
        Me.advEstaciones.ForeColor = System.Drawing.Color.Black
        Me.advEstaciones.Location = New System.Drawing.Point(3, 3)
        Me.advEstaciones.Name = "advEstaciones"
        Me.advEstaciones.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.NodoInicial})
        Me.advEstaciones.NodesConnector = Me.NodeConnector1
        Me.advEstaciones.NodeStyle = Me.ElementStyle1
        Me.advEstaciones.NodeStyleSelected = Me.ElementStyle1
        Me.advEstaciones.PathSeparator = ";"
        Me.advEstaciones.SelectionBox = False
        Me.advEstaciones.SelectionBoxStyle = DevComponents.AdvTree.eSelectionStyle.NodeMarker
        Me.advEstaciones.Size = New System.Drawing.Size(288, 70)
        Me.advEstaciones.Styles.Add(Me.ElementStyle1)
        Me.advEstaciones.Styles.Add(Me.ElementStyle2)
        Me.advEstaciones.Styles.Add(Me.ElementStyle3)
        Me.advEstaciones.Styles.Add(Me.ElementStyle4)
        Me.advEstaciones.Styles.Add(Me.Style_Titulo_advTree)
        Me.advEstaciones.TabIndex = 0
        Me.advEstaciones.Text = "Estaciones"
        '
        'NodoInicial
        '
        Me.NodoInicial.Expanded = True
        Me.NodoInicial.FullRowBackground = True
        Me.NodoInicial.Name = "NodoInicial"
        Me.NodoInicial.Style = Me.Style_Titulo_advTree
        Me.NodoInicial.Text = "ESTACIONES :"
        '
        'Style_Titulo_advTree
        '
        Me.Style_Titulo_advTree.BackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.Style_Titulo_advTree.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.Style_Titulo_advTree.BackColorGradientAngle = 90
        Me.Style_Titulo_advTree.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Style_Titulo_advTree.BorderBottomWidth = 1
        Me.Style_Titulo_advTree.BorderColor = System.Drawing.Color.DarkGray
        Me.Style_Titulo_advTree.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Style_Titulo_advTree.BorderLeftWidth = 1
        Me.Style_Titulo_advTree.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Style_Titulo_advTree.BorderRightWidth = 1
        Me.Style_Titulo_advTree.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.Style_Titulo_advTree.BorderTopWidth = 1
        Me.Style_Titulo_advTree.CornerDiameter = 4
        Me.Style_Titulo_advTree.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Style_Titulo_advTree.Name = "Style_Titulo_advTree"
        Me.Style_Titulo_advTree.TextColor = System.Drawing.Color.White
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.Color.FromArgb(CType(CType(135, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(135, Byte), Integer))
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.Color.Black
        '
        'ElementStyle2
        '
        Me.ElementStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ElementStyle2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.ElementStyle2.BackColorGradientAngle = 90
        Me.ElementStyle2.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderBottomWidth = 1
        Me.ElementStyle2.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle2.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderLeftWidth = 1
        Me.ElementStyle2.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderRightWidth = 1
        Me.ElementStyle2.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle2.BorderTopWidth = 1
        Me.ElementStyle2.CornerDiameter = 4
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.Color.Black
        '
        'ElementStyle3
        '
        Me.ElementStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.ElementStyle3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.ElementStyle3.BackColorGradientAngle = 90
        Me.ElementStyle3.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderBottomWidth = 1
        Me.ElementStyle3.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle3.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderLeftWidth = 1
        Me.ElementStyle3.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderRightWidth = 1
        Me.ElementStyle3.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle3.BorderTopWidth = 1
        Me.ElementStyle3.CornerDiameter = 4
        Me.ElementStyle3.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle3.Description = "OrangeLight"
        Me.ElementStyle3.Name = "ElementStyle3"
        Me.ElementStyle3.PaddingBottom = 1
        Me.ElementStyle3.PaddingLeft = 1
        Me.ElementStyle3.PaddingRight = 1
        Me.ElementStyle3.PaddingTop = 1
        Me.ElementStyle3.TextColor = System.Drawing.Color.FromArgb(CType(CType(117, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(2, Byte), Integer))
        '
        'ElementStyle4
        '
        Me.ElementStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ElementStyle4.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(183, Byte), Integer))
        Me.ElementStyle4.BackColorGradientAngle = 90
        Me.ElementStyle4.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle4.BorderBottomWidth = 1
        Me.ElementStyle4.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle4.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle4.BorderLeftWidth = 1
        Me.ElementStyle4.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle4.BorderRightWidth = 1
        Me.ElementStyle4.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle4.BorderTopWidth = 1
        Me.ElementStyle4.CornerDiameter = 4
        Me.ElementStyle4.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle4.Description = "PurpleMist"
        Me.ElementStyle4.Name = "ElementStyle4"
        Me.ElementStyle4.PaddingBottom = 1
        Me.ElementStyle4.PaddingLeft = 1
        Me.ElementStyle4.PaddingRight = 1
        Me.ElementStyle4.PaddingTop = 1
        Me.ElementStyle4.TextColor = System.Drawing.Color.Black
        '
        'ProgressBarX2
        '
        Me.ProgressBarX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBarX2.ColorTable = DevComponents.DotNetBar.eProgressBarItemColor.Paused
        Me.ProgressBarX2.Location = New System.Drawing.Point(58, 94)
        Me.ProgressBarX2.Name = "ProgressBarX2"
        Me.ProgressBarX2.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBarX2.TabIndex = 4
        Me.ProgressBarX2.Text = "ProgressBarX2"
        Me.ProgressBarX2.Value = 63
        '
        'pnlInferior
        '
        Me.pnlInferior.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlInferior.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlInferior.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlInferior.Controls.Add(Me.chkDireccionCartesiana)
        Me.pnlInferior.Controls.Add(Me.lblVersionSoftware)
        Me.pnlInferior.Controls.Add(Me.LabelX3)
        Me.pnlInferior.Controls.Add(Me.chkADCP_9graficas)
        Me.pnlInferior.Controls.Add(Me.chkMostrarPtosGraficas)
        Me.pnlInferior.Controls.Add(Me.lblInfo)
        Me.pnlInferior.Controls.Add(Me.lblUltimasHoras)
        Me.pnlInferior.Controls.Add(Me.sldHoras)
        Me.pnlInferior.Controls.Add(Me.nudMuestreo)
        Me.pnlInferior.Controls.Add(Me.LabelX2)
        Me.pnlInferior.Controls.Add(Me.LabelX1)
        Me.pnlInferior.Controls.Add(Me.btnActualizarNuevo)
        Me.pnlInferior.Controls.Add(Me.lblMuestreo)
        Me.pnlInferior.Controls.Add(Me.swOnOff)
        Me.pnlInferior.Controls.Add(Me.chkAhora)
        Me.pnlInferior.Controls.Add(Me.btnFechaFin)
        Me.pnlInferior.Controls.Add(Me.btnFechaIni)
        Me.pnlInferior.Controls.Add(Me.dtiFechaFin)
        Me.pnlInferior.Controls.Add(Me.dtiFechaIni)
        Me.pnlInferior.Controls.Add(Me.btnRecargarTodo)
        Me.pnlInferior.Controls.Add(Me.btnCargarConf)
        Me.pnlInferior.Controls.Add(Me.btnGuardarConf)
        Me.pnlInferior.Controls.Add(Me.chkMarcarOperaciones)
        Me.pnlInferior.Controls.Add(Me.chkCTD_9graficas)
        Me.pnlInferior.DisabledBackColor = System.Drawing.Color.Empty
        Me.pnlInferior.Location = New System.Drawing.Point(3, 103)
        Me.pnlInferior.Name = "pnlInferior"
        Me.pnlInferior.Size = New System.Drawing.Size(288, 382)
        Me.pnlInferior.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pnlInferior.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlInferior.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlInferior.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlInferior.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlInferior.Style.GradientAngle = 90
        Me.pnlInferior.TabIndex = 2
        '
        'chkDireccionCartesiana
        '
        Me.chkDireccionCartesiana.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkDireccionCartesiana.Checked = True
        Me.chkDireccionCartesiana.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDireccionCartesiana.CheckValue = "Y"
        Me.chkDireccionCartesiana.FocusCuesEnabled = False
        Me.chkDireccionCartesiana.ForeColor = System.Drawing.Color.Black
        Me.chkDireccionCartesiana.Location = New System.Drawing.Point(10, 180)
        Me.chkDireccionCartesiana.Name = "chkDireccionCartesiana"
        Me.chkDireccionCartesiana.Size = New System.Drawing.Size(239, 15)
        Me.chkDireccionCartesiana.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkDireccionCartesiana.TabIndex = 82
        Me.chkDireccionCartesiana.Text = "Mostrar direcciones en gráficas cartesianas"
        '
        'lblVersionSoftware
        '
        Me.lblVersionSoftware.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVersionSoftware.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblVersionSoftware.ForeColor = System.Drawing.Color.Black
        Me.lblVersionSoftware.Location = New System.Drawing.Point(0, 365)
        Me.lblVersionSoftware.Name = "lblVersionSoftware"
        Me.lblVersionSoftware.Size = New System.Drawing.Size(241, 20)
        Me.lblVersionSoftware.TabIndex = 81
        Me.lblVersionSoftware.Text = "Versión: "
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.ForeColor = System.Drawing.Color.Black
        Me.LabelX3.Location = New System.Drawing.Point(9, 99)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(141, 23)
        Me.LabelX3.TabIndex = 80
        Me.LabelX3.Text = "Actualización automática:"
        '
        'chkADCP_9graficas
        '
        Me.chkADCP_9graficas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkADCP_9graficas.Checked = True
        Me.chkADCP_9graficas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkADCP_9graficas.CheckValue = "Y"
        Me.chkADCP_9graficas.FocusCuesEnabled = False
        Me.chkADCP_9graficas.ForeColor = System.Drawing.Color.Black
        Me.chkADCP_9graficas.Location = New System.Drawing.Point(245, 170)
        Me.chkADCP_9graficas.Name = "chkADCP_9graficas"
        Me.chkADCP_9graficas.Size = New System.Drawing.Size(37, 23)
        Me.chkADCP_9graficas.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkADCP_9graficas.TabIndex = 78
        Me.chkADCP_9graficas.Text = "ADCP 9 gráficas"
        Me.chkADCP_9graficas.Visible = False
        '
        'chkMostrarPtosGraficas
        '
        Me.chkMostrarPtosGraficas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkMostrarPtosGraficas.Checked = True
        Me.chkMostrarPtosGraficas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMostrarPtosGraficas.CheckValue = "Y"
        Me.chkMostrarPtosGraficas.FocusCuesEnabled = False
        Me.chkMostrarPtosGraficas.ForeColor = System.Drawing.Color.Black
        Me.chkMostrarPtosGraficas.Location = New System.Drawing.Point(10, 159)
        Me.chkMostrarPtosGraficas.Name = "chkMostrarPtosGraficas"
        Me.chkMostrarPtosGraficas.Size = New System.Drawing.Size(179, 15)
        Me.chkMostrarPtosGraficas.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkMostrarPtosGraficas.TabIndex = 77
        Me.chkMostrarPtosGraficas.Text = "Mostrar puntos en las gráficas."
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.White
        Me.lblInfo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblInfo.ForeColor = System.Drawing.Color.Black
        Me.lblInfo.Location = New System.Drawing.Point(10, 246)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(269, 36)
        Me.lblInfo.TabIndex = 72
        Me.lblInfo.Text = "Información"
        Me.lblInfo.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lblInfo.WordWrap = True
        '
        'lblUltimasHoras
        '
        Me.lblUltimasHoras.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblUltimasHoras.ForeColor = System.Drawing.Color.Black
        Me.lblUltimasHoras.Location = New System.Drawing.Point(205, 60)
        Me.lblUltimasHoras.Name = "lblUltimasHoras"
        Me.lblUltimasHoras.Size = New System.Drawing.Size(77, 23)
        Me.lblUltimasHoras.TabIndex = 76
        Me.lblUltimasHoras.Text = "Rango fechas."
        '
        'sldHoras
        '
        Me.sldHoras.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sldHoras.FocusCuesEnabled = False
        Me.sldHoras.ForeColor = System.Drawing.Color.Black
        Me.sldHoras.LabelWidth = 39
        Me.sldHoras.Location = New System.Drawing.Point(13, 62)
        Me.sldHoras.Maximum = 72
        Me.sldHoras.Name = "sldHoras"
        Me.sldHoras.Size = New System.Drawing.Size(186, 23)
        Me.sldHoras.Step = 24
        Me.sldHoras.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.sldHoras.TabIndex = 75
        Me.sldHoras.Text = "Últimas:"
        Me.sldHoras.TrackMarker = False
        Me.sldHoras.Value = 24
        '
        'nudMuestreo
        '
        Me.nudMuestreo.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.nudMuestreo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.nudMuestreo.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.nudMuestreo.Enabled = False
        Me.nudMuestreo.ForeColor = System.Drawing.Color.Black
        Me.nudMuestreo.Location = New System.Drawing.Point(151, 126)
        Me.nudMuestreo.MaxValue = 6000
        Me.nudMuestreo.MinValue = 5
        Me.nudMuestreo.Name = "nudMuestreo"
        Me.nudMuestreo.ShowUpDown = True
        Me.nudMuestreo.Size = New System.Drawing.Size(53, 22)
        Me.nudMuestreo.TabIndex = 70
        Me.nudMuestreo.Value = 30
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.ForeColor = System.Drawing.Color.Black
        Me.LabelX2.Location = New System.Drawing.Point(161, -3)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(109, 23)
        Me.LabelX2.TabIndex = 74
        Me.LabelX2.Text = "Fecha final:"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.ForeColor = System.Drawing.Color.Black
        Me.LabelX1.Location = New System.Drawing.Point(23, 0)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(109, 23)
        Me.LabelX1.TabIndex = 73
        Me.LabelX1.Text = "Fecha inicial:"
        '
        'btnActualizarNuevo
        '
        Me.btnActualizarNuevo.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnActualizarNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnActualizarNuevo.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnActualizarNuevo.Location = New System.Drawing.Point(146, 291)
        Me.btnActualizarNuevo.Name = "btnActualizarNuevo"
        Me.btnActualizarNuevo.Size = New System.Drawing.Size(133, 28)
        Me.btnActualizarNuevo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnActualizarNuevo.Symbol = ChrW(&HF01E)
        Me.btnActualizarNuevo.TabIndex = 2
        Me.btnActualizarNuevo.Text = "Actualizar Nuevo"
        '
        'lblMuestreo
        '
        Me.lblMuestreo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblMuestreo.ForeColor = System.Drawing.Color.Black
        Me.lblMuestreo.Location = New System.Drawing.Point(9, 124)
        Me.lblMuestreo.Name = "lblMuestreo"
        Me.lblMuestreo.Size = New System.Drawing.Size(141, 23)
        Me.lblMuestreo.TabIndex = 69
        Me.lblMuestreo.Text = "Tiempo de muestreo (min):"
        '
        'swOnOff
        '
        Me.swOnOff.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.swOnOff.ForeColor = System.Drawing.Color.Black
        Me.swOnOff.Location = New System.Drawing.Point(145, 101)
        Me.swOnOff.Name = "swOnOff"
        Me.swOnOff.OffText = ""
        Me.swOnOff.OnText = "AUTO"
        Me.swOnOff.Size = New System.Drawing.Size(80, 21)
        Me.swOnOff.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.swOnOff.TabIndex = 68
        '
        'chkAhora
        '
        Me.chkAhora.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkAhora.FocusCuesEnabled = False
        Me.chkAhora.ForeColor = System.Drawing.Color.Black
        Me.chkAhora.Location = New System.Drawing.Point(258, -3)
        Me.chkAhora.Name = "chkAhora"
        Me.chkAhora.Size = New System.Drawing.Size(24, 23)
        Me.chkAhora.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkAhora.TabIndex = 67
        Me.chkAhora.Text = "Hasta ahora"
        Me.chkAhora.Visible = False
        '
        'btnFechaFin
        '
        Me.btnFechaFin.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnFechaFin.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnFechaFin.Location = New System.Drawing.Point(149, 26)
        Me.btnFechaFin.Name = "btnFechaFin"
        Me.btnFechaFin.Size = New System.Drawing.Size(133, 28)
        Me.btnFechaFin.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnFechaFin.Symbol = ChrW(&HF073)
        Me.btnFechaFin.TabIndex = 7
        Me.btnFechaFin.Text = "Fecha Fin"
        Me.btnFechaFin.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btnFechaIni
        '
        Me.btnFechaIni.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnFechaIni.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnFechaIni.Location = New System.Drawing.Point(10, 26)
        Me.btnFechaIni.Name = "btnFechaIni"
        Me.btnFechaIni.Size = New System.Drawing.Size(131, 28)
        Me.btnFechaIni.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnFechaIni.Symbol = ChrW(&HF073)
        Me.btnFechaIni.TabIndex = 6
        Me.btnFechaIni.Text = "Fecha Ini"
        Me.btnFechaIni.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'dtiFechaFin
        '
        Me.dtiFechaFin.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.dtiFechaFin.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFechaFin.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.dtiFechaFin.ButtonDropDown.Visible = True
        Me.dtiFechaFin.CustomFormat = "dd/MM/yyyy  HH:mm"
        Me.dtiFechaFin.DateTimeSelectorVisibility = DevComponents.Editors.DateTimeAdv.eDateTimeSelectorVisibility.Both
        Me.dtiFechaFin.ForeColor = System.Drawing.Color.Black
        Me.dtiFechaFin.Format = DevComponents.Editors.eDateTimePickerFormat.Custom
        Me.dtiFechaFin.IsPopupCalendarOpen = False
        Me.dtiFechaFin.Location = New System.Drawing.Point(150, 32)
        Me.dtiFechaFin.MinDate = New Date(2018, 1, 1, 0, 0, 0, 0)
        Me.dtiFechaFin.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFechaFin.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.dtiFechaFin.MonthCalendar.ClearButtonVisible = True
        Me.dtiFechaFin.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.dtiFechaFin.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.dtiFechaFin.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.dtiFechaFin.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.dtiFechaFin.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.dtiFechaFin.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.dtiFechaFin.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFechaFin.MonthCalendar.DayClickAutoClosePopup = False
        Me.dtiFechaFin.MonthCalendar.DisplayMonth = New Date(2018, 9, 1, 0, 0, 0, 0)
        Me.dtiFechaFin.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.dtiFechaFin.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.dtiFechaFin.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.dtiFechaFin.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.dtiFechaFin.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFechaFin.MonthCalendar.TodayButtonVisible = True
        Me.dtiFechaFin.Name = "dtiFechaFin"
        Me.dtiFechaFin.Size = New System.Drawing.Size(91, 22)
        Me.dtiFechaFin.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.dtiFechaFin.TabIndex = 66
        Me.dtiFechaFin.TimeSelectorTimeFormat = DevComponents.Editors.DateTimeAdv.eTimeSelectorFormat.Hours24
        '
        'dtiFechaIni
        '
        Me.dtiFechaIni.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.dtiFechaIni.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFechaIni.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.dtiFechaIni.ButtonDropDown.Visible = True
        Me.dtiFechaIni.CustomFormat = "dd/MM/yyyy  HH:mm"
        Me.dtiFechaIni.DateTimeSelectorVisibility = DevComponents.Editors.DateTimeAdv.eDateTimeSelectorVisibility.Both
        Me.dtiFechaIni.ForeColor = System.Drawing.Color.Black
        Me.dtiFechaIni.Format = DevComponents.Editors.eDateTimePickerFormat.Custom
        Me.dtiFechaIni.IsPopupCalendarOpen = False
        Me.dtiFechaIni.Location = New System.Drawing.Point(40, 32)
        Me.dtiFechaIni.MinDate = New Date(2018, 1, 1, 0, 0, 0, 0)
        Me.dtiFechaIni.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFechaIni.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.dtiFechaIni.MonthCalendar.ClearButtonVisible = True
        Me.dtiFechaIni.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.dtiFechaIni.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.dtiFechaIni.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.dtiFechaIni.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.dtiFechaIni.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.dtiFechaIni.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.dtiFechaIni.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFechaIni.MonthCalendar.DayClickAutoClosePopup = False
        Me.dtiFechaIni.MonthCalendar.DisplayMonth = New Date(2018, 9, 1, 0, 0, 0, 0)
        Me.dtiFechaIni.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.dtiFechaIni.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.dtiFechaIni.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.dtiFechaIni.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.dtiFechaIni.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFechaIni.MonthCalendar.TodayButtonVisible = True
        Me.dtiFechaIni.Name = "dtiFechaIni"
        Me.dtiFechaIni.Size = New System.Drawing.Size(91, 22)
        Me.dtiFechaIni.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.dtiFechaIni.TabIndex = 65
        Me.dtiFechaIni.TimeSelectorTimeFormat = DevComponents.Editors.DateTimeAdv.eTimeSelectorFormat.Hours24
        '
        'btnRecargarTodo
        '
        Me.btnRecargarTodo.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRecargarTodo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRecargarTodo.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnRecargarTodo.Location = New System.Drawing.Point(3, 291)
        Me.btnRecargarTodo.Name = "btnRecargarTodo"
        Me.btnRecargarTodo.Size = New System.Drawing.Size(133, 28)
        Me.btnRecargarTodo.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnRecargarTodo.Symbol = ChrW(&HF021)
        Me.btnRecargarTodo.TabIndex = 3
        Me.btnRecargarTodo.Text = "Recargar Todo"
        '
        'btnCargarConf
        '
        Me.btnCargarConf.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCargarConf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCargarConf.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnCargarConf.Location = New System.Drawing.Point(0, 328)
        Me.btnCargarConf.Name = "btnCargarConf"
        Me.btnCargarConf.Size = New System.Drawing.Size(143, 28)
        Me.btnCargarConf.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnCargarConf.Symbol = ChrW(&HF093)
        Me.btnCargarConf.TabIndex = 1
        Me.btnCargarConf.Text = "Cargar configuración"
        '
        'btnGuardarConf
        '
        Me.btnGuardarConf.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnGuardarConf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGuardarConf.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnGuardarConf.Location = New System.Drawing.Point(145, 328)
        Me.btnGuardarConf.Name = "btnGuardarConf"
        Me.btnGuardarConf.Size = New System.Drawing.Size(143, 28)
        Me.btnGuardarConf.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnGuardarConf.Symbol = ChrW(&HF019)
        Me.btnGuardarConf.TabIndex = 0
        Me.btnGuardarConf.Text = "Guardar configuación"
        '
        'chkMarcarOperaciones
        '
        Me.chkMarcarOperaciones.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkMarcarOperaciones.FocusCuesEnabled = False
        Me.chkMarcarOperaciones.ForeColor = System.Drawing.Color.Black
        Me.chkMarcarOperaciones.Location = New System.Drawing.Point(10, 222)
        Me.chkMarcarOperaciones.Name = "chkMarcarOperaciones"
        Me.chkMarcarOperaciones.Size = New System.Drawing.Size(222, 15)
        Me.chkMarcarOperaciones.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkMarcarOperaciones.TabIndex = 71
        Me.chkMarcarOperaciones.Text = "Seleccionar: Max., Min., Med. y  Mediana."
        '
        'chkCTD_9graficas
        '
        Me.chkCTD_9graficas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chkCTD_9graficas.FocusCuesEnabled = False
        Me.chkCTD_9graficas.ForeColor = System.Drawing.Color.Black
        Me.chkCTD_9graficas.Location = New System.Drawing.Point(10, 201)
        Me.chkCTD_9graficas.Name = "chkCTD_9graficas"
        Me.chkCTD_9graficas.Size = New System.Drawing.Size(269, 15)
        Me.chkCTD_9graficas.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chkCTD_9graficas.TabIndex = 79
        Me.chkCTD_9graficas.Text = "CTD por separado (Actualiza al 'Recargando Todo')"
        '
        'pnlLateral
        '
        Me.pnlLateral.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlLateral.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.pnlLateral.Controls.Add(Me.pbarArriba)
        Me.pnlLateral.Controls.Add(Me.pbarAbajo)
        Me.pnlLateral.Controls.Add(Me.advEstaciones)
        Me.pnlLateral.Controls.Add(Me.pnlInferior)
        Me.pnlLateral.DisabledBackColor = System.Drawing.Color.Empty
        Me.pnlLateral.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLateral.Location = New System.Drawing.Point(1, 91)
        Me.pnlLateral.Name = "pnlLateral"
        Me.pnlLateral.Size = New System.Drawing.Size(291, 488)
        Me.pnlLateral.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pnlLateral.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlLateral.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlLateral.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.pnlLateral.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlLateral.Style.GradientAngle = 90
        Me.pnlLateral.TabIndex = 14
        '
        'pbarArriba
        '
        Me.pbarArriba.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pbarArriba.BackColor = System.Drawing.Color.White
        Me.pbarArriba.Font = New System.Drawing.Font("Roboto", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbarArriba.ForeColor = System.Drawing.Color.Black
        Me.pbarArriba.Location = New System.Drawing.Point(-4, 84)
        Me.pbarArriba.Name = "pbarArriba"
        Me.pbarArriba.Size = New System.Drawing.Size(167, 10)
        Me.pbarArriba.TabIndex = 76
        Me.pbarArriba.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbarAbajo
        '
        Me.pbarAbajo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarAbajo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbarAbajo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pbarAbajo.ForeColor = System.Drawing.Color.Black
        Me.pbarAbajo.Location = New System.Drawing.Point(3, 77)
        Me.pbarAbajo.Name = "pbarAbajo"
        Me.pbarAbajo.Size = New System.Drawing.Size(285, 23)
        Me.pbarAbajo.TabIndex = 75
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor = System.Drawing.Color.White
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ExpandableSplitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.ExpandLineColor = System.Drawing.Color.Black
        Me.ExpandableSplitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.ForeColor = System.Drawing.Color.Black
        Me.ExpandableSplitter1.GripDarkColor = System.Drawing.Color.Black
        Me.ExpandableSplitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ExpandableSplitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2 = System.Drawing.Color.Empty
        Me.ExpandableSplitter1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotExpandLineColor = System.Drawing.Color.Black
        Me.ExpandableSplitter1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.ExpandableSplitter1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ExpandableSplitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.Location = New System.Drawing.Point(292, 91)
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Size = New System.Drawing.Size(6, 488)
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitter1.TabIndex = 18
        Me.ExpandableSplitter1.TabStop = False
        '
        'StyleManager1
        '
        Me.StyleManager1.ManagerColorTint = System.Drawing.SystemColors.ControlDarkDark
        Me.StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Metro
        Me.StyleManager1.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer)))
        '
        'tmrClock
        '
        Me.tmrClock.Enabled = True
        Me.tmrClock.Interval = 1000
        '
        'tmrRecargar
        '
        Me.tmrRecargar.Interval = 6000000
        '
        'pnlProgresoAbriendoEstaciones
        '
        Me.pnlProgresoAbriendoEstaciones.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.pnlProgresoAbriendoEstaciones.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProgresoAbriendoEstaciones.Controls.Add(Me.Label1)
        Me.pnlProgresoAbriendoEstaciones.ForeColor = System.Drawing.Color.Black
        Me.pnlProgresoAbriendoEstaciones.Location = New System.Drawing.Point(378, 220)
        Me.pnlProgresoAbriendoEstaciones.Name = "pnlProgresoAbriendoEstaciones"
        Me.pnlProgresoAbriendoEstaciones.Size = New System.Drawing.Size(422, 135)
        Me.pnlProgresoAbriendoEstaciones.TabIndex = 28
        Me.pnlProgresoAbriendoEstaciones.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(25, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(369, 69)
        Me.Label1.TabIndex = 1
        Me.Label1.Tag = " "
        Me.Label1.Text = "Cargando configuración ...                                                                                                   Espere."
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Obvimex_Fondo
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1221, 604)
        Me.Controls.Add(Me.pnlProgresoAbriendoEstaciones)
        Me.Controls.Add(Me.ExpandableSplitter1)
        Me.Controls.Add(Me.pnlLateral)
        Me.Controls.Add(Me.MetroStatusBar1)
        Me.Controls.Add(Me.Metro)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "Form1"
        Me.Text = "MSM  DATANET"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.advEstaciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInferior.ResumeLayout(False)
        CType(Me.nudMuestreo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtiFechaFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtiFechaIni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLateral.ResumeLayout(False)
        Me.pnlProgresoAbriendoEstaciones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
