Partial Class frmSuperGridResultados
    Inherits DevComponents.DotNetBar.Metro.MetroForm


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSuperGridResultados))
        Me.cbChNoAction = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbShNoAction = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbChReorder = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbChSelect = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.contextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.InSingleHeader = New DevComponents.DotNetBar.ButtonItem()
        Me.InSingleAddHeader = New DevComponents.DotNetBar.ButtonItem()
        Me.InSingleDeleteHeader = New DevComponents.DotNetBar.ButtonItem()
        Me.InSingleChangeText = New DevComponents.DotNetBar.ButtonItem()
        Me.InSingleHeaderVisibility = New DevComponents.DotNetBar.ButtonItem()
        Me.InHeaderVisibilityNotSet = New DevComponents.DotNetBar.ButtonItem()
        Me.InHeaderVisibilityTrue = New DevComponents.DotNetBar.ButtonItem()
        Me.InHeaderVisibilityFalse = New DevComponents.DotNetBar.ButtonItem()
        Me.cpHeaderDropDown = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.InMultipleHeader = New DevComponents.DotNetBar.ButtonItem()
        Me.InMultipleAddHeader = New DevComponents.DotNetBar.ButtonItem()
        Me.InMultipleDeleteHeader = New DevComponents.DotNetBar.ButtonItem()
        Me.InMultipleDeleteHeaders = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.InColumnHeader = New DevComponents.DotNetBar.ButtonItem()
        Me.InColumnVisible = New DevComponents.DotNetBar.ButtonItem()
        Me.OcultarColumnas = New DevComponents.DotNetBar.ButtonItem()
        Me.MostrarColumnas = New DevComponents.DotNetBar.ButtonItem()
        Me.cpColumnHeaderDropDown = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.superGridControl1 = New DevComponents.DotNetBar.SuperGrid.SuperGridControl()
        Me.imgLstSuperGrid = New System.Windows.Forms.ImageList(Me.components)
        Me.MetroShell1 = New DevComponents.DotNetBar.Metro.MetroShell()
        Me.btnGuardarConfig = New DevComponents.DotNetBar.ButtonItem()
        Me.btnImportarConfig = New DevComponents.DotNetBar.ButtonItem()
        Me.btnBorrarConfig = New DevComponents.DotNetBar.ButtonItem()
        Me.cmbAcción = New DevComponents.DotNetBar.ComboBoxItem()
        Me.itemSeleccionar = New DevComponents.Editors.ComboItem()
        Me.itemOrdenar = New DevComponents.Editors.ComboItem()
        Me.lblCalculando = New DevComponents.DotNetBar.LabelItem()
        Me.btnEstaciones = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.btnFechaIni = New DevComponents.DotNetBar.ButtonItem()
        Me.lblCrearEspacios = New DevComponents.DotNetBar.LabelItem()
        Me.btnFechaFin = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.swOnOff = New DevComponents.DotNetBar.SwitchButtonItem()
        Me.btnExportarDatos = New DevComponents.DotNetBar.ButtonItem()
        Me.dtiFin = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.dtiInicio = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.pbarAbajo = New System.Windows.Forms.Label()
        Me.pbarArriba = New System.Windows.Forms.Label()
        CType(Me.contextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtiFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtiInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbChNoAction
        '
        Me.cbChNoAction.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.cbChNoAction.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cbChNoAction.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbChNoAction.ForeColor = System.Drawing.Color.Black
        Me.cbChNoAction.Location = New System.Drawing.Point(824, 170)
        Me.cbChNoAction.Name = "cbChNoAction"
        Me.cbChNoAction.Size = New System.Drawing.Size(76, 19)
        Me.cbChNoAction.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbChNoAction.TabIndex = 22
        Me.cbChNoAction.Text = "No Action"
        Me.cbChNoAction.Visible = False
        '
        'cbShNoAction
        '
        Me.cbShNoAction.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.cbShNoAction.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cbShNoAction.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbShNoAction.ForeColor = System.Drawing.Color.Black
        Me.cbShNoAction.Location = New System.Drawing.Point(824, 145)
        Me.cbShNoAction.Name = "cbShNoAction"
        Me.cbShNoAction.Size = New System.Drawing.Size(76, 19)
        Me.cbShNoAction.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbShNoAction.TabIndex = 23
        Me.cbShNoAction.Text = "No Action"
        Me.cbShNoAction.Visible = False
        '
        'cbChReorder
        '
        Me.cbChReorder.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.cbChReorder.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cbChReorder.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbChReorder.ForeColor = System.Drawing.Color.Black
        Me.cbChReorder.Location = New System.Drawing.Point(824, 120)
        Me.cbChReorder.Name = "cbChReorder"
        Me.cbChReorder.Size = New System.Drawing.Size(76, 19)
        Me.cbChReorder.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbChReorder.TabIndex = 12
        Me.cbChReorder.Text = "Ordenar"
        Me.cbChReorder.Visible = False
        '
        'cbChSelect
        '
        Me.cbChSelect.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.cbChSelect.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cbChSelect.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.cbChSelect.Checked = True
        Me.cbChSelect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbChSelect.CheckValue = "Y"
        Me.cbChSelect.ForeColor = System.Drawing.Color.Black
        Me.cbChSelect.Location = New System.Drawing.Point(824, 95)
        Me.cbChSelect.Name = "cbChSelect"
        Me.cbChSelect.Size = New System.Drawing.Size(90, 19)
        Me.cbChSelect.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cbChSelect.TabIndex = 11
        Me.cbChSelect.Text = "Seleccionar"
        Me.cbChSelect.Visible = False
        '
        'contextMenuBar1
        '
        Me.contextMenuBar1.AntiAlias = True
        Me.contextMenuBar1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.contextMenuBar1.IsMaximized = False
        Me.contextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.InSingleHeader, Me.InMultipleHeader, Me.InColumnHeader})
        Me.contextMenuBar1.Location = New System.Drawing.Point(540, 250)
        Me.contextMenuBar1.Name = "contextMenuBar1"
        Me.contextMenuBar1.Size = New System.Drawing.Size(360, 25)
        Me.contextMenuBar1.Stretch = True
        Me.contextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.contextMenuBar1.TabIndex = 24
        Me.contextMenuBar1.TabStop = False
        Me.contextMenuBar1.Text = "contextMenuBar1"
        '
        'InSingleHeader
        '
        Me.InSingleHeader.AutoExpandOnClick = True
        Me.InSingleHeader.Name = "InSingleHeader"
        Me.InSingleHeader.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.InSingleAddHeader, Me.InSingleDeleteHeader, Me.InSingleChangeText, Me.InSingleHeaderVisibility, Me.cpHeaderDropDown})
        Me.InSingleHeader.Text = "InSingleHeader"
        '
        'InSingleAddHeader
        '
        Me.InSingleAddHeader.Name = "InSingleAddHeader"
        Me.InSingleAddHeader.Text = "Add Header"
        Me.InSingleAddHeader.Visible = False
        '
        'InSingleDeleteHeader
        '
        Me.InSingleDeleteHeader.Name = "InSingleDeleteHeader"
        Me.InSingleDeleteHeader.Text = "Delete Header"
        Me.InSingleDeleteHeader.Visible = False
        '
        'InSingleChangeText
        '
        Me.InSingleChangeText.BeginGroup = True
        Me.InSingleChangeText.Name = "InSingleChangeText"
        Me.InSingleChangeText.Text = "Change Header Text..."
        Me.InSingleChangeText.Visible = False
        '
        'InSingleHeaderVisibility
        '
        Me.InSingleHeaderVisibility.Name = "InSingleHeaderVisibility"
        Me.InSingleHeaderVisibility.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.InHeaderVisibilityNotSet, Me.InHeaderVisibilityTrue, Me.InHeaderVisibilityFalse})
        Me.InSingleHeaderVisibility.Text = "Column Header Visibility "
        '
        'InHeaderVisibilityNotSet
        '
        Me.InHeaderVisibilityNotSet.Name = "InHeaderVisibilityNotSet"
        Me.InHeaderVisibilityNotSet.Text = "NotSet"
        '
        'InHeaderVisibilityTrue
        '
        Me.InHeaderVisibilityTrue.Name = "InHeaderVisibilityTrue"
        Me.InHeaderVisibilityTrue.Text = "True"
        '
        'InHeaderVisibilityFalse
        '
        Me.InHeaderVisibilityFalse.Name = "InHeaderVisibilityFalse"
        Me.InHeaderVisibilityFalse.Text = "False"
        '
        'cpHeaderDropDown
        '
        Me.cpHeaderDropDown.Name = "cpHeaderDropDown"
        Me.cpHeaderDropDown.Text = "Color Cabecera (Blanco reinicia)"
        '
        'InMultipleHeader
        '
        Me.InMultipleHeader.AutoExpandOnClick = True
        Me.InMultipleHeader.Name = "InMultipleHeader"
        Me.InMultipleHeader.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.InMultipleAddHeader, Me.InMultipleDeleteHeader, Me.InMultipleDeleteHeaders})
        Me.InMultipleHeader.Text = "InMultipleHeader"
        Me.InMultipleHeader.Visible = False
        '
        'InMultipleAddHeader
        '
        Me.InMultipleAddHeader.Name = "InMultipleAddHeader"
        Me.InMultipleAddHeader.Text = "Add Header"
        Me.InMultipleAddHeader.Visible = False
        '
        'InMultipleDeleteHeader
        '
        Me.InMultipleDeleteHeader.BeginGroup = True
        Me.InMultipleDeleteHeader.Name = "InMultipleDeleteHeader"
        Me.InMultipleDeleteHeader.Text = "Delete Single Header"
        '
        'InMultipleDeleteHeaders
        '
        Me.InMultipleDeleteHeaders.Name = "InMultipleDeleteHeaders"
        Me.InMultipleDeleteHeaders.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2})
        Me.InMultipleDeleteHeaders.Text = "Delete Multiple Headers"
        '
        'LabelItem2
        '
        Me.LabelItem2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LabelItem2.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem2.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.LabelItem2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.LabelItem2.Name = "LabelItem2"
        Me.LabelItem2.PaddingBottom = 1
        Me.LabelItem2.PaddingLeft = 10
        Me.LabelItem2.PaddingTop = 1
        Me.LabelItem2.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.LabelItem2.Text = "LabelItem2"
        '
        'InColumnHeader
        '
        Me.InColumnHeader.AutoExpandOnClick = True
        Me.InColumnHeader.Name = "InColumnHeader"
        Me.InColumnHeader.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.InColumnVisible, Me.cpColumnHeaderDropDown})
        Me.InColumnHeader.Text = "InColumnHeader"
        '
        'InColumnVisible
        '
        Me.InColumnVisible.Name = "InColumnVisible"
        Me.InColumnVisible.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.OcultarColumnas, Me.MostrarColumnas})
        Me.InColumnVisible.Text = "Mostrar / Ocultar Columnas"
        '
        'OcultarColumnas
        '
        Me.OcultarColumnas.Name = "OcultarColumnas"
        Me.OcultarColumnas.Text = "Ocultar columnas"
        '
        'MostrarColumnas
        '
        Me.MostrarColumnas.Name = "MostrarColumnas"
        Me.MostrarColumnas.Text = "Mostrar columnas"
        '
        'cpColumnHeaderDropDown
        '
        Me.cpColumnHeaderDropDown.Name = "cpColumnHeaderDropDown"
        Me.cpColumnHeaderDropDown.Text = "Color Cabecera (Blanco reinicia)"
        '
        'superGridControl1
        '
        Me.superGridControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.superGridControl1.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.superGridControl1.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.superGridControl1.ForeColor = System.Drawing.Color.Black
        Me.superGridControl1.Location = New System.Drawing.Point(0, 42)
        Me.superGridControl1.Name = "superGridControl1"
        '
        '
        '
        Me.superGridControl1.PrimaryGrid.MultiSelect = False
        Me.superGridControl1.Size = New System.Drawing.Size(970, 500)
        Me.superGridControl1.TabIndex = 21
        Me.superGridControl1.Text = "SuperGridControl1"
        '
        'imgLstSuperGrid
        '
        Me.imgLstSuperGrid.ImageStream = CType(resources.GetObject("imgLstSuperGrid.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLstSuperGrid.TransparentColor = System.Drawing.Color.Transparent
        Me.imgLstSuperGrid.Images.SetKeyName(0, "Sensor_ADCP.jpg")
        Me.imgLstSuperGrid.Images.SetKeyName(1, "Sensor_CTD.jpg")
        '
        'MetroShell1
        '
        Me.MetroShell1.BackColor = System.Drawing.Color.White
        Me.MetroShell1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroShell1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MetroShell1.ForeColor = System.Drawing.Color.Black
        Me.MetroShell1.HelpButtonText = Nothing
        Me.MetroShell1.HelpButtonVisible = False
        Me.MetroShell1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnGuardarConfig, Me.btnImportarConfig, Me.btnBorrarConfig, Me.cmbAcción, Me.lblCalculando, Me.btnEstaciones, Me.LabelItem3, Me.btnFechaIni, Me.lblCrearEspacios, Me.btnFechaFin, Me.LabelItem1, Me.swOnOff, Me.btnExportarDatos})
        Me.MetroShell1.KeyTipsFont = New System.Drawing.Font("Tahoma", 7.0!)
        Me.MetroShell1.Location = New System.Drawing.Point(0, 0)
        Me.MetroShell1.Margin = New System.Windows.Forms.Padding(10, 10, 0, 0)
        Me.MetroShell1.Name = "MetroShell1"
        Me.MetroShell1.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.MetroShell1.SettingsButtonVisible = False
        Me.MetroShell1.ShowIcon = False
        Me.MetroShell1.Size = New System.Drawing.Size(970, 37)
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
        Me.MetroShell1.TabIndex = 27
        Me.MetroShell1.TabStripDock = DevComponents.DotNetBar.Metro.eMetroTabStripDock.BelowCaptions
        Me.MetroShell1.TabStripFont = New System.Drawing.Font("Segoe UI", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetroShell1.UseCustomizeDialog = False
        '
        'btnGuardarConfig
        '
        Me.btnGuardarConfig.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnGuardarConfig.Name = "btnGuardarConfig"
        Me.btnGuardarConfig.Symbol = ChrW(&HF019)
        Me.btnGuardarConfig.Text = "ButtonItem2"
        Me.btnGuardarConfig.Tooltip = "Guardar configuración"
        '
        'btnImportarConfig
        '
        Me.btnImportarConfig.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnImportarConfig.Name = "btnImportarConfig"
        Me.btnImportarConfig.Symbol = ChrW(&HF093)
        Me.btnImportarConfig.Text = "ButtonItem1"
        Me.btnImportarConfig.Tooltip = "Importar configuración"
        '
        'btnBorrarConfig
        '
        Me.btnBorrarConfig.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnBorrarConfig.ImagePaddingHorizontal = 20
        Me.btnBorrarConfig.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnBorrarConfig.Name = "btnBorrarConfig"
        Me.btnBorrarConfig.Symbol = ChrW(&HF014)
        Me.btnBorrarConfig.Text = "              "
        Me.btnBorrarConfig.Tooltip = "Borrar configuración actual"
        '
        'cmbAcción
        '
        Me.cmbAcción.ComboWidth = 120
        Me.cmbAcción.DropDownHeight = 106
        Me.cmbAcción.DropDownWidth = 120
        Me.cmbAcción.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.cmbAcción.ItemHeight = 20
        Me.cmbAcción.Items.AddRange(New Object() {Me.itemSeleccionar, Me.itemOrdenar})
        Me.cmbAcción.Name = "cmbAcción"
        Me.cmbAcción.Text = "Seleccionar"
        '
        'itemSeleccionar
        '
        Me.itemSeleccionar.Text = "Seleccionar"
        '
        'itemOrdenar
        '
        Me.itemOrdenar.Text = "Ordenar"
        '
        'lblCalculando
        '
        Me.lblCalculando.Name = "lblCalculando"
        Me.lblCalculando.Symbol = ChrW(&HF110)
        Me.lblCalculando.SymbolColor = System.Drawing.Color.Yellow
        Me.lblCalculando.Visible = False
        '
        'btnEstaciones
        '
        Me.btnEstaciones.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnEstaciones.Name = "btnEstaciones"
        Me.btnEstaciones.Symbol = ChrW(&HF0E8)
        '
        'LabelItem3
        '
        Me.LabelItem3.Name = "LabelItem3"
        Me.LabelItem3.Text = "             "
        '
        'btnFechaIni
        '
        Me.btnFechaIni.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnFechaIni.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.btnFechaIni.Name = "btnFechaIni"
        Me.btnFechaIni.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.btnFechaIni.ShowSubItems = False
        Me.btnFechaIni.Symbol = ChrW(&HF073)
        Me.btnFechaIni.Text = "ButtonItem1"
        '
        'lblCrearEspacios
        '
        Me.lblCrearEspacios.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.lblCrearEspacios.Name = "lblCrearEspacios"
        Me.lblCrearEspacios.Text = "                                           "
        Me.lblCrearEspacios.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'btnFechaFin
        '
        Me.btnFechaFin.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnFechaFin.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.btnFechaFin.Name = "btnFechaFin"
        Me.btnFechaFin.Symbol = ChrW(&HF073)
        Me.btnFechaFin.Text = "ButtonItem2"
        '
        'LabelItem1
        '
        Me.LabelItem1.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.Text = "    "
        Me.LabelItem1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'swOnOff
        '
        Me.swOnOff.ButtonWidth = 90
        Me.swOnOff.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.swOnOff.Name = "swOnOff"
        Me.swOnOff.OffText = ""
        Me.swOnOff.OnText = "AHORA"
        Me.swOnOff.SwitchWidth = 25
        Me.swOnOff.Visible = False
        '
        'btnExportarDatos
        '
        Me.btnExportarDatos.Name = "btnExportarDatos"
        Me.btnExportarDatos.Symbol = ChrW(&HF08B)
        Me.btnExportarDatos.Text = "ButtonItem1"
        Me.btnExportarDatos.Tooltip = "Exportar datos CSV"
        '
        'dtiFin
        '
        '
        '
        '
        Me.dtiFin.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.dtiFin.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.dtiFin.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.dtiFin.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDownArrow
        Me.dtiFin.ButtonDropDown.Symbol = ChrW(&HF073)
        Me.dtiFin.ButtonDropDown.Visible = True
        Me.dtiFin.CustomFormat = "dd/MM/yyyy  HH:mm"
        Me.dtiFin.DateTimeSelectorVisibility = DevComponents.Editors.DateTimeAdv.eDateTimeSelectorVisibility.Both
        Me.dtiFin.ForeColor = System.Drawing.Color.Black
        Me.dtiFin.Format = DevComponents.Editors.eDateTimePickerFormat.Custom
        Me.dtiFin.IsPopupCalendarOpen = False
        Me.dtiFin.Location = New System.Drawing.Point(527, 14)
        '
        '
        '
        Me.dtiFin.MinDate = New Date(2018, 1, 1, 0, 0, 0, 0)
        '
        '
        '
        '
        '
        '
        Me.dtiFin.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFin.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.dtiFin.MonthCalendar.ClearButtonVisible = True
        '
        '
        '
        Me.dtiFin.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.dtiFin.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.dtiFin.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.dtiFin.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.dtiFin.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.dtiFin.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.dtiFin.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFin.MonthCalendar.DayClickAutoClosePopup = False
        Me.dtiFin.MonthCalendar.DisplayMonth = New Date(2018, 9, 1, 0, 0, 0, 0)
        Me.dtiFin.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        '
        '
        '
        Me.dtiFin.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.dtiFin.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.dtiFin.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.dtiFin.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiFin.MonthCalendar.TodayButtonVisible = True
        Me.dtiFin.Name = "dtiFin"
        Me.dtiFin.Size = New System.Drawing.Size(181, 22)
        Me.dtiFin.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.dtiFin.TabIndex = 69
        Me.dtiFin.TimeSelectorTimeFormat = DevComponents.Editors.DateTimeAdv.eTimeSelectorFormat.Time24H
        '
        'dtiInicio
        '
        '
        '
        '
        Me.dtiInicio.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.dtiInicio.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.dtiInicio.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.dtiInicio.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDownArrow
        Me.dtiInicio.ButtonDropDown.Symbol = ChrW(&HF073)
        Me.dtiInicio.ButtonDropDown.Visible = True
        Me.dtiInicio.CustomFormat = "dd/MM/yyyy  HH:mm"
        Me.dtiInicio.DateTimeSelectorVisibility = DevComponents.Editors.DateTimeAdv.eDateTimeSelectorVisibility.Both
        Me.dtiInicio.ForeColor = System.Drawing.Color.Black
        Me.dtiInicio.Format = DevComponents.Editors.eDateTimePickerFormat.Custom
        Me.dtiInicio.IsPopupCalendarOpen = False
        Me.dtiInicio.Location = New System.Drawing.Point(245, 14)
        '
        '
        '
        Me.dtiInicio.MinDate = New Date(2018, 1, 1, 0, 0, 0, 0)
        '
        '
        '
        '
        '
        '
        Me.dtiInicio.MonthCalendar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiInicio.MonthCalendar.CalendarDimensions = New System.Drawing.Size(1, 1)
        Me.dtiInicio.MonthCalendar.ClearButtonVisible = True
        '
        '
        '
        Me.dtiInicio.MonthCalendar.CommandsBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.dtiInicio.MonthCalendar.CommandsBackgroundStyle.BackColorGradientAngle = 90
        Me.dtiInicio.MonthCalendar.CommandsBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.dtiInicio.MonthCalendar.CommandsBackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.dtiInicio.MonthCalendar.CommandsBackgroundStyle.BorderTopColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.dtiInicio.MonthCalendar.CommandsBackgroundStyle.BorderTopWidth = 1
        Me.dtiInicio.MonthCalendar.CommandsBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiInicio.MonthCalendar.DayClickAutoClosePopup = False
        Me.dtiInicio.MonthCalendar.DisplayMonth = New Date(2018, 9, 1, 0, 0, 0, 0)
        Me.dtiInicio.MonthCalendar.FirstDayOfWeek = System.DayOfWeek.Monday
        '
        '
        '
        Me.dtiInicio.MonthCalendar.NavigationBackgroundStyle.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.dtiInicio.MonthCalendar.NavigationBackgroundStyle.BackColorGradientAngle = 90
        Me.dtiInicio.MonthCalendar.NavigationBackgroundStyle.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.dtiInicio.MonthCalendar.NavigationBackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.dtiInicio.MonthCalendar.TodayButtonVisible = True
        Me.dtiInicio.Name = "dtiInicio"
        Me.dtiInicio.Size = New System.Drawing.Size(181, 22)
        Me.dtiInicio.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.dtiInicio.TabIndex = 68
        Me.dtiInicio.TimeSelectorTimeFormat = DevComponents.Editors.DateTimeAdv.eTimeSelectorFormat.Time24H
        '
        'pbarAbajo
        '
        Me.pbarAbajo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbarAbajo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pbarAbajo.Location = New System.Drawing.Point(380, 12)
        Me.pbarAbajo.Name = "pbarAbajo"
        Me.pbarAbajo.Size = New System.Drawing.Size(164, 23)
        Me.pbarAbajo.TabIndex = 73
        Me.pbarAbajo.Visible = False
        '
        'pbarArriba
        '
        Me.pbarArriba.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pbarArriba.Font = New System.Drawing.Font("Roboto", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbarArriba.ForeColor = System.Drawing.Color.White
        Me.pbarArriba.Location = New System.Drawing.Point(363, 17)
        Me.pbarArriba.Name = "pbarArriba"
        Me.pbarArriba.Size = New System.Drawing.Size(151, 13)
        Me.pbarArriba.TabIndex = 74
        Me.pbarArriba.Text = "Label1"
        Me.pbarArriba.Visible = False
        '
        'frmSuperGridResultados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BottomLeftCornerSize = 2
        Me.BottomRightCornerSize = 2
        Me.ClientSize = New System.Drawing.Size(970, 543)
        Me.Controls.Add(Me.pbarArriba)
        Me.Controls.Add(Me.pbarAbajo)
        Me.Controls.Add(Me.MetroShell1)
        Me.Controls.Add(Me.dtiFin)
        Me.Controls.Add(Me.dtiInicio)
        Me.Controls.Add(Me.cbChSelect)
        Me.Controls.Add(Me.cbChReorder)
        Me.Controls.Add(Me.cbChNoAction)
        Me.Controls.Add(Me.cbShNoAction)
        Me.Controls.Add(Me.contextMenuBar1)
        Me.Controls.Add(Me.superGridControl1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(790, 300)
        Me.Name = "frmSuperGridResultados"
        Me.ShowIcon = False
        Me.Text = "Tabla de resultados global. Estación: "
        Me.TopLeftCornerSize = 2
        Me.TopRightCornerSize = 2
        CType(Me.contextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtiFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtiInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
