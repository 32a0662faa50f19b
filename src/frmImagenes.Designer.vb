<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImagenes
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Form invalida a Dispispose para limpiar la lista de componentes.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImagenes))
        Me.MetroShell1 = New DevComponents.DotNetBar.Metro.MetroShell()
        Me.btnEstaciones = New DevComponents.DotNetBar.ButtonItem()
        Me.btnFechaIni = New DevComponents.DotNetBar.ButtonItem()
        Me.lblCrearEspacios = New DevComponents.DotNetBar.LabelItem()
        Me.btnFechaFin = New DevComponents.DotNetBar.ButtonItem()
        Me.btnGuardarFoto = New DevComponents.DotNetBar.ButtonItem()
        Me.btnVentanasActivas = New DevComponents.DotNetBar.ButtonItem()
        Me.dtiFin = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.dtiInicio = New DevComponents.Editors.DateTimeAdv.DateTimeInput()
        Me.pnlFondo = New DevComponents.DotNetBar.PanelEx()
        Me.dgvImagenes = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.cImgMini = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cFecha_Hora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMotivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDirecion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cImg = New System.Windows.Forms.DataGridViewImageColumn()
        CType(Me.dtiFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtiInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFondo.SuspendLayout()
        CType(Me.dgvImagenes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MetroShell1
        '
        Me.MetroShell1.BackColor = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(224, Byte), Integer))
        '
        '
        '
        Me.MetroShell1.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.MetroShell1.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.MetroShell1.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.MetroShell1.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.MetroShell1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MetroShell1.CaptionVisible = True
        Me.MetroShell1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MetroShell1.ForeColor = System.Drawing.Color.Black
        Me.MetroShell1.HelpButtonText = "INFO"
        Me.MetroShell1.HelpButtonVisible = False
        Me.MetroShell1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnEstaciones, Me.btnFechaIni, Me.lblCrearEspacios, Me.btnFechaFin, Me.btnGuardarFoto})
        Me.MetroShell1.KeyTipsFont = New System.Drawing.Font("Tahoma", 7.0!)
        Me.MetroShell1.Location = New System.Drawing.Point(2, 2)
        Me.MetroShell1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.MetroShell1.Name = "MetroShell1"
        Me.MetroShell1.Padding = New System.Windows.Forms.Padding(2)
        Me.MetroShell1.QuickToolbarItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnVentanasActivas})
        Me.MetroShell1.SettingsButtonVisible = False
        Me.MetroShell1.ShowIcon = False
        Me.MetroShell1.Size = New System.Drawing.Size(982, 62)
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
        Me.MetroShell1.TabIndex = 1
        Me.MetroShell1.TabStripFont = New System.Drawing.Font("Segoe UI", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MetroShell1.Text = "IMÁGENES"
        Me.MetroShell1.UseCustomizeDialog = False
        '
        'btnEstaciones
        '
        Me.btnEstaciones.AutoExpandOnClick = True
        Me.btnEstaciones.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnEstaciones.Name = "btnEstaciones"
        Me.btnEstaciones.SplitButton = True
        Me.btnEstaciones.Symbol = ChrW(&HF0E8)
        Me.btnEstaciones.Text = "    "
        '
        'btnFechaIni
        '
        Me.btnFechaIni.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnFechaIni.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnFechaIni.Name = "btnFechaIni"
        Me.btnFechaIni.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor(2)
        Me.btnFechaIni.ShowSubItems = False
        Me.btnFechaIni.Symbol = ChrW(&HF073)
        Me.btnFechaIni.Text = "ButtonItem1"
        '
        'lblCrearEspacios
        '
        Me.lblCrearEspacios.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.lblCrearEspacios.Name = "lblCrearEspacios"
        Me.lblCrearEspacios.Text = "                                           "
        Me.lblCrearEspacios.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'btnFechaFin
        '
        Me.btnFechaFin.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnFechaFin.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnFechaFin.Name = "btnFechaFin"
        Me.btnFechaFin.Symbol = ChrW(&HF073)
        Me.btnFechaFin.Text = "ButtonItem2"
        '
        'btnGuardarFoto
        '
        Me.btnGuardarFoto.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Center
        Me.btnGuardarFoto.Name = "btnGuardarFoto"
        Me.btnGuardarFoto.Text = "Guardar Foto"
        '
        'btnVentanasActivas
        '
        Me.btnVentanasActivas.AutoExpandOnClick = True
        Me.btnVentanasActivas.Name = "btnVentanasActivas"
        Me.btnVentanasActivas.SplitButton = True
        Me.btnVentanasActivas.Text = "Ventanas activas:"
        '
        'dtiFin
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
        Me.dtiFin.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.dtiFin.ButtonDropDown.Symbol = ChrW(&HF073)
        Me.dtiFin.ButtonDropDown.Visible = True
        Me.dtiFin.CustomFormat = "dd/MM/yyyy  HH:mm"
        Me.dtiFin.DateTimeSelectorVisibility = DevComponents.Editors.DateTimeAdv.eDateTimeSelectorVisibility.Both
        Me.dtiFin.ForeColor = System.Drawing.Color.Black
        Me.dtiFin.Format = DevComponents.Editors.eDateTimePickerFormat.Custom
        Me.dtiFin.IsPopupCalendarOpen = False
        Me.dtiFin.Location = New System.Drawing.Point(488, 38)
        Me.dtiFin.MinDate = New Date(2018, 1, 1, 0, 0, 0, 0)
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
        Me.dtiFin.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.dtiFin.TabIndex = 67
        Me.dtiFin.TimeSelectorTimeFormat = DevComponents.Editors.DateTimeAdv.eTimeSelectorFormat.Time24H
        '
        'dtiInicio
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
        Me.dtiInicio.ButtonDropDown.Shortcut = DevComponents.DotNetBar.eShortcut.AltDown
        Me.dtiInicio.ButtonDropDown.Symbol = ChrW(&HF073)
        Me.dtiInicio.ButtonDropDown.Visible = True
        Me.dtiInicio.CustomFormat = "dd/MM/yyyy  HH:mm"
        Me.dtiInicio.DateTimeSelectorVisibility = DevComponents.Editors.DateTimeAdv.eDateTimeSelectorVisibility.Both
        Me.dtiInicio.ForeColor = System.Drawing.Color.Black
        Me.dtiInicio.Format = DevComponents.Editors.eDateTimePickerFormat.Custom
        Me.dtiInicio.IsPopupCalendarOpen = False
        Me.dtiInicio.Location = New System.Drawing.Point(206, 38)
        Me.dtiInicio.MinDate = New Date(2018, 1, 1, 0, 0, 0, 0)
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
        Me.dtiInicio.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.dtiInicio.TabIndex = 66
        Me.dtiInicio.TimeSelectorTimeFormat = DevComponents.Editors.DateTimeAdv.eTimeSelectorFormat.Time24H
        '
        'pnlFondo
        '
        Me.pnlFondo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.pnlFondo.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlFondo.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.pnlFondo.Controls.Add(Me.dgvImagenes)
        Me.pnlFondo.DisabledBackColor = System.Drawing.Color.Empty
        Me.pnlFondo.Location = New System.Drawing.Point(2, 62)
        Me.pnlFondo.Name = "pnlFondo"
        Me.pnlFondo.Size = New System.Drawing.Size(982, 517)
        Me.pnlFondo.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pnlFondo.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.pnlFondo.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.pnlFondo.Style.BorderColor.Color = System.Drawing.SystemColors.ControlDarkDark
        Me.pnlFondo.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.pnlFondo.Style.GradientAngle = 90
        Me.pnlFondo.TabIndex = 68
        '
        'dgvImagenes
        '
        Me.dgvImagenes.AllowUserToAddRows = False
        Me.dgvImagenes.AllowUserToDeleteRows = False
        Me.dgvImagenes.AllowUserToOrderColumns = True
        Me.dgvImagenes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.dgvImagenes.BackgroundColor = System.Drawing.Color.White
        Me.dgvImagenes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvImagenes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImagenes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cImgMini, Me.cFecha_Hora, Me.cMotivo, Me.cDirecion, Me.cImg})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvImagenes.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvImagenes.GridColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.dgvImagenes.Location = New System.Drawing.Point(2, 0)
        Me.dgvImagenes.MultiSelect = False
        Me.dgvImagenes.Name = "dgvImagenes"
        Me.dgvImagenes.ReadOnly = True
        Me.dgvImagenes.Size = New System.Drawing.Size(977, 515)
        Me.dgvImagenes.TabIndex = 66
        '
        'cImgMini
        '
        Me.cImgMini.Frozen = True
        Me.cImgMini.HeaderText = "Imagen"
        Me.cImgMini.Name = "cImgMini"
        Me.cImgMini.ReadOnly = True
        Me.cImgMini.Width = 200
        '
        'cFecha_Hora
        '
        Me.cFecha_Hora.Frozen = True
        Me.cFecha_Hora.HeaderText = "Fecha/Hora"
        Me.cFecha_Hora.Name = "cFecha_Hora"
        Me.cFecha_Hora.ReadOnly = True
        Me.cFecha_Hora.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cFecha_Hora.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cFecha_Hora.Width = 200
        '
        'cMotivo
        '
        Me.cMotivo.Frozen = True
        Me.cMotivo.HeaderText = "Motivo"
        Me.cMotivo.Name = "cMotivo"
        Me.cMotivo.ReadOnly = True
        Me.cMotivo.Width = 200
        '
        'cDirecion
        '
        Me.cDirecion.Frozen = True
        Me.cDirecion.HeaderText = "Dirección"
        Me.cDirecion.Name = "cDirecion"
        Me.cDirecion.ReadOnly = True
        Me.cDirecion.Width = 200
        '
        'cImg
        '
        Me.cImg.Frozen = True
        Me.cImg.HeaderText = "Img"
        Me.cImg.Name = "cImg"
        Me.cImg.ReadOnly = True
        Me.cImg.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cImg.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cImg.Visible = False
        '
        'frmImagenes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(986, 582)
        Me.Controls.Add(Me.MetroShell1)
        Me.Controls.Add(Me.dtiFin)
        Me.Controls.Add(Me.dtiInicio)
        Me.Controls.Add(Me.pnlFondo)
        Me.DoubleBuffered = True
        Me.FlattenMDIBorder = False
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.HelpButtonText = "INFO"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 200)
        Me.Name = "frmImagenes"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.ShowIcon = False
        Me.Text = "IMÁGENES"
        CType(Me.dtiFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtiInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFondo.ResumeLayout(False)
        CType(Me.dgvImagenes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MetroShell1 As DevComponents.DotNetBar.Metro.MetroShell
    Friend WithEvents btnEstaciones As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents dtiInicio As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents dtiFin As DevComponents.Editors.DateTimeAdv.DateTimeInput
    Friend WithEvents btnFechaIni As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lblCrearEspacios As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btnFechaFin As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents pnlFondo As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnVentanasActivas As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents dgvImagenes As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents cImgMini As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents cFecha_Hora As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cMotivo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDirecion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cImg As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents btnGuardarFoto As DevComponents.DotNetBar.ButtonItem
End Class
