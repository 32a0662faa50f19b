' Shows a SuperGrid of database results for one station over a chosen date range, and lets the
' user switch how its columns look among named layouts stored in application settings. On load it
' copies the date range and the on/off switch from Form1. It then builds the layout menu from the
' settings string, copies the station entries from Form1's station menu, and only then initializes
' the grid. Picking a station stores the old and new ids and reloads the data. Picking a layout
' first resets every column to the basic look, then applies the stored visibility and header
' colours by column name. Deleting a layout rewrites the settings string without it and drops it
' from the in-memory list and the menu.
#Region "Imports"

Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports System.Globalization
Imports DevComponents.Editors

#End Region

Partial Public Class frmSuperGridResultados
    Inherits DevComponents.DotNetBar.Metro.MetroForm

#Region "Controles"

#End Region

#Region "Declaraciones"

#Region "Variables"

    Private Existe_MMB03 As Boolean = False
    Private Existe_ADCP As Boolean = False
    Private Existe_CTD As Boolean = False
    Private Existe_OLAS As Boolean = False
    Private Existe_METEO As Boolean = False

    Public mvarAbiertoPorPrimeraVez As Boolean = True
    Public mvarPulsarOtraVez As Boolean = True
    ''' <summary>
    ''' Holds the station id that was current before the last menu pick, so the previous id and the
    ''' new one (mvarIdMMB03) are both available after a switch.
    ''' </summary>
    Public mvarIdMMB03_Anterior As String = ""
    Public mvarIdMMB03 As String = ""

    ''' <summary>
    ''' This uses %-tokens as in SQL DATE_FORMAT, not a .NET pattern, so it must not be passed to
    ''' Format or ToString.
    ''' </summary>
    Private FormatoFecha As String = "%Y-%m-%d %H:%i:%s"
    ''' <summary>
    ''' Actualizar_Configuracion_EnSuperGrid refuses to apply any layout while this table is Nothing
    ''' or has no rows.
    ''' </summary>
    Private tableGlobal As New DataTable
    Private mvarUltimaFecha As Date = Date.MinValue

#End Region

#End Region

    Private Sub frmSuperGridResultados_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        Me.BackColor = CTE_COLOR_UNIVERSO

        pbarArriba.BackColor = Color.Orange
        ' The orange bar is laid over the other bar, inset 2 px at the left and top and 4 px
        ' shorter. It starts at width 0, so growing its Width draws progress. Both bars stay
        ' hidden until used.
        pbarArriba.Left = pbarAbajo.Left + 2
        pbarArriba.Height = pbarAbajo.Height - 4
        pbarArriba.Top = pbarAbajo.Top + 2
        pbarArriba.Text = ""
        pbarArriba.Width = 0
        pbarAbajo.Visible = False
        pbarArriba.Visible = False
        pbarArriba.TextAlign = ContentAlignment.MiddleCenter
        pbarArriba.BringToFront()

        ' SG takes the current culture's short date pattern, so pickers and buttons show local
        ' dates. For example, a pattern of dd/MM/yyyy becomes dd/MM/yyyy HH:mm.
        SG = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

        dtiInicio.CustomFormat = SG & " HH:mm"
        dtiFin.CustomFormat = SG & " HH:mm"
        ' Seconds are set to 0 on the start and 59 on the end, so whole minutes are covered. A
        ' 10:15 to 10:20 choice spans 10:15:00 to 10:20:59.
        dtiInicio.Value = New Date(Form1.dtiFechaIni.Value.Year, Form1.dtiFechaIni.Value.Month, Form1.dtiFechaIni.Value.Day, Form1.dtiFechaIni.Value.Hour, Form1.dtiFechaIni.Value.Minute, 0)
        dtiFin.Value = New Date(Form1.dtiFechaFin.Value.Year, Form1.dtiFechaFin.Value.Month, Form1.dtiFechaFin.Value.Day, Form1.dtiFechaFin.Value.Hour, Form1.dtiFechaFin.Value.Minute, 59)
        btnFechaIni.Text = Format(dtiInicio.Value, SG & " HH:mm")
        btnFechaFin.Text = Format(dtiFin.Value, SG & " HH:mm")
        swOnOff.Value = Form1.swOnOff.Value
        cmbAcción.SelectedIndex = 0

        ' Order matters: layouts and stations fill their menus before the grid is built. Layouts
        ' can't be applied until tableGlobal holds rows anyway.
        IncluirEnBoton_ConfiguracionesExistentes()

        IncluirEnBoton_EstacionesExistentes()

        InitializeGrid()

    End Sub

    Private Sub btnFechaIni_Click(sender As Object, e As EventArgs) Handles btnFechaIni.Click

        Try

            ' The grid is pushed behind the other controls before the picker opens.
            Me.superGridControl1.SendToBack()

            Me.dtiInicio.Focus()
            ' "%{DOWN}" sends Alt+Down to the focused picker, which opens its dropdown. Any
            ' failure here is silently ignored.
            SendKeys.Send("%{DOWN}")

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnFechaFin_Click(sender As Object, e As EventArgs) Handles btnFechaFin.Click

        Try

            Me.superGridControl1.SendToBack()

            Me.dtiFin.Focus()
            SendKeys.Send("%{DOWN}")

        Catch ex As Exception

        End Try

    End Sub

    Private Sub dtiInicio_PopupClose(sender As Object, e As EventArgs) Handles dtiInicio.PopupClose

        Try

            ' Mirrors the value picked in the popup into the button caption, using the same format
            ' as on load.
            btnFechaIni.Text = Format(dtiInicio.Value, SG & " HH:mm")
            Me.MetroShell1.Refresh()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub dtiFin_PopupClose(sender As Object, e As EventArgs) Handles dtiFin.PopupClose

        Try

            btnFechaFin.Text = Format(dtiFin.Value, SG & " HH:mm")
            Me.MetroShell1.Refresh()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub IncluirEnBoton_EstacionesExistentes()

        Try

            Dim MnuB As DevComponents.DotNetBar.ButtonItem

            For count As Integer = 0 To Form1.btnAddEstacion.SubItems.Count - 1

                ' Each copied item keeps Form1's Name, Text and Tag. SubMenu_Estaciones_Click
                ' matches the item Name against MMB03_Alias, so names must equal station aliases.
                MnuB = New DevComponents.DotNetBar.ButtonItem(Form1.btnAddEstacion.SubItems.Item(count).Name, Form1.btnAddEstacion.SubItems.Item(count).Text)
                MnuB.Tag = Form1.btnAddEstacion.SubItems.Item(count).Tag

                AddHandler MnuB.Click, AddressOf SubMenu_Estaciones_Click
                MnuB.BeginGroup = True
                btnEstaciones.SubItems.Add(MnuB)

            Next

            ' Until the user picks a station, the first entry of EstacionMMB03 is the current one.
            If Not IsNothing(EstacionMMB03) Then
                Me.mvarIdMMB03 = EstacionMMB03(0).MMB03_ID
                Me.Text = "Tabla de resultados global. Estación: " & EstacionMMB03(0).MMB03_Alias
            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    Private Sub btnEstaciones_Click(sender As Object, e As EventArgs) Handles btnEstaciones.Click

        ' The button text stays empty until a station is picked from its menu, so a click before
        ' that reloads nothing.
        If Me.btnEstaciones.Text <> "" Then Me.Actualizar_DatosGrid()

    End Sub

    Public Sub SubMenu_Estaciones_Click(sender As Object, e As EventArgs)

        Try

            ' The outgoing id is saved before the loop overwrites mvarIdMMB03, even when no alias
            ' matches.
            mvarIdMMB03_Anterior = mvarIdMMB03

            If Not IsNothing(EstacionMMB03) Then
                For count As Integer = 0 To EstacionMMB03.Count - 1
                    ' Every entry whose alias equals the clicked item's name updates the caption
                    ' and id and reloads the grid. Duplicate aliases therefore reload once per
                    ' match, and the last match wins.
                    If EstacionMMB03(count).MMB03_Alias = sender.name Then
                        Me.btnEstaciones.Text = EstacionMMB03(count).MMB03_Alias
                        Me.mvarIdMMB03 = EstacionMMB03(count).MMB03_ID
                        Me.Text = "Tabla resultados global.    Estación:   " & EstacionMMB03(count).MMB03_Alias
                        Actualizar_DatosGrid()
                        Me.btnEstaciones.ClosePopup()
                    End If
                Next
            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    Private Sub Actualizar_DatosGrid()

        ' Reloading data is delegated entirely to CargarDatos_DesdeBBDD.
        CargarDatos_DesdeBBDD()

    End Sub

    Private Sub swOnOff_ValueChanged(sender As Object, e As EventArgs) Handles swOnOff.ValueChanged

        Try

            ' With the switch on, the end date can't be edited; turning it off enables the end
            ' picker again.
            If Me.swOnOff.Value = True Then
                Me.dtiFin.Enabled = False
            ElseIf Me.swOnOff.Value = False Then
                Me.dtiFin.Enabled = True
            End If

        Catch ex As Exception

        End Try

    End Sub

#Region "CONTROL DE LAS CONFIGURACIONES EN EL SuperGRID"

#Region "Declaraciones"

    ''' <summary>
    ''' Maps a layout name to its parsed ConfigSuperGrid. SortedList.Add throws on a repeated name,
    ''' so a duplicate in settings aborts loading the remaining layouts and shows the error.
    ''' </summary>
    Private lstConf As New SortedList
    ''' <summary>
    ''' Name of the last layout applied. It is the one btnBorrarConfig deletes, and it is reset to
    ''' empty if applying fails.
    ''' </summary>
    Private mvarConfiguracionActiva As String = ""

#End Region

    Private Sub IncluirEnBoton_ConfiguracionesExistentes()

        Try

            ' Records are separated by "[CONFIGSG]", and each record is "name;columns". Columns
            ' are split by "#@#", with the first piece skipped. Each column is "#"-separated:
            ' name, visible, then four ARGB quartets (default start and end colours, mouse-over
            ' start and end colours), 18 fields in all.
            Dim Lista1() As String = Split(My.Settings.ConfigSuperGrid, "[CONFIGSG]")
            Dim strListaSubStrings() As String
            Dim MnuB As ButtonItem

            Dim aValoresSubColumna() As String = {}
            Dim aValoresColumnas() As String = {}

            '--- Recorro las configuraciones que hay y las voy guardando en el array AUXILIAR
            For count As Integer = 0 To Lista1.Count - 1

                If Lista1(count) <> "" Then

                    strListaSubStrings = Split(Lista1(count), ";")

                    '--- descomponemos el tag que en realidad son los valores de las columnas. Además podemos ir incluyendo las correspondientes configuraciones en el boton de ConfigSuperGrid
                    If strListaSubStrings.Count > 0 Then

                        If strListaSubStrings(0) <> "" Then

                            MnuB = New DevComponents.DotNetBar.ButtonItem(strListaSubStrings(0), strListaSubStrings(0))

                            AddHandler MnuB.Click, AddressOf SubMenu_Config_Activar_Click

                            '--- creamos una tabla auxiliar y ordenamos los nombres de la configuracion
                            Dim TablaOrd As New SortedList
                            ' The insert position is found by sorting the new name with the names
                            ' already in the menu. With Alfa and Gamma present, Beta gets index 1.
                            ' Two equal names would make Add throw.
                            TablaOrd.Add(strListaSubStrings(0), strListaSubStrings(0))
                            For count_2 As Integer = 0 To btnImportarConfig.SubItems.Count - 1
                                TablaOrd.Add(btnImportarConfig.SubItems.Item(count_2).Text, btnImportarConfig.SubItems.Item(count_2).Text)
                            Next

                            '--- busco el nombre de la configuracion y miro en que posición esta
                            Dim valor As Integer = TablaOrd.IndexOfKey(strListaSubStrings(0))
                            MnuB.BeginGroup = True
                            btnImportarConfig.SubItems.Insert(valor, MnuB)

                            aValoresColumnas = Split(strListaSubStrings(1), "#@#")

                            Dim Configuracion As New ConfigSuperGrid

                            ' The argument is two less than the number of "#@#" pieces, that is,
                            ' one less than the column count. "x#@#A…#@#B…" splits into 3 pieces,
                            ' calls Inicializar(1) and fills indices 0 and 1.
                            Configuracion.Inicializar(aValoresColumnas.Count - 2)
                            For count_2 As Integer = 1 To aValoresColumnas.Count - 1
                                '--- cada columna esta compuesta por valores separados por #. Por tanto descomponemos en subcadenas con delimitador #
                                aValoresSubColumna = Split(aValoresColumnas(count_2), "#")
                                Configuracion.NombreCol(count_2 - 1) = aValoresSubColumna(0)
                                Configuracion.Visible(count_2 - 1) = aValoresSubColumna(1)
                                ' Values are converted from strings implicitly. A column with
                                ' fewer than 18 fields, or non-numeric colour values, throws and
                                ' stops the whole load.
                                Configuracion.ColorDefault(count_2 - 1) = New Background(Color.FromArgb(aValoresSubColumna(2), aValoresSubColumna(3), aValoresSubColumna(4), aValoresSubColumna(5)), Color.FromArgb(aValoresSubColumna(6), aValoresSubColumna(7), aValoresSubColumna(8), aValoresSubColumna(9)))
                                Configuracion.ColorMouse(count_2 - 1) = New Background(Color.FromArgb(aValoresSubColumna(10), aValoresSubColumna(11), aValoresSubColumna(12), aValoresSubColumna(13)), Color.FromArgb(aValoresSubColumna(14), aValoresSubColumna(15), aValoresSubColumna(16), aValoresSubColumna(17)))
                            Next

                            '--- A la lista de configuraciones le añado el registro
                            lstConf.Add(strListaSubStrings(0), Configuracion)

                        End If

                    End If

                End If

            Next

            ' The basic entry is added after the loop, so it always sits last and never takes part
            ' in the alphabetical placement.
            Dim MnuC As ButtonItem
            MnuC = New DevComponents.DotNetBar.ButtonItem(CTE_CONFIG_BASICA, CTE_CONFIG_BASICA)
            AddHandler MnuC.Click, AddressOf SubMenu_Config_Activar_Click
            MnuC.BeginGroup = True
            btnImportarConfig.SubItems.Add(MnuC)

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    Public Sub SubMenu_Config_Activar_Click(sender As Object, e As EventArgs)

        ' The layout name is taken from the clicked item's Name, which was created equal to its
        ' Text.
        Actualizar_Configuracion_EnSuperGrid(sender.name)
        Me.btnImportarConfig.ClosePopup()

    End Sub

    Private Sub Actualizar_Configuracion_EnSuperGrid(ByVal NombreConfig As String)

        '--- Este proceso permite recuperar la configuracion del SuperGrid al formato previo

        Try

            ' Without loaded rows nothing changes, and mvarConfiguracionActiva keeps its old
            ' value.
            If IsNothing(tableGlobal) OrElse tableGlobal.Rows.Count = 0 Then Exit Sub

            If NombreConfig = "" Then Exit Sub

            '--- Lo primero ponemos todo a BASICA
            Establecer_Configuracion_Basica()
            mvarConfiguracionActiva = NombreConfig

            ' For the basic layout, the reset above is the whole job.
            If NombreConfig = CTE_CONFIG_BASICA Then Exit Sub

            Dim Configuracion As New ConfigSuperGrid
            Configuracion = CType(lstConf.Item(NombreConfig), ConfigSuperGrid)

            Dim Migrar As New ConfigSuperGrid
            Migrar.Inicializar(0)

            If Configuracion.NombreCol.Count = 0 Then Exit Sub

            Dim columns As GridColumnCollection
            columns = superGridControl1.PrimaryGrid.Columns

            '--- Ahora voy recuperando los valores de la configuración seleccionada  
            For Each acolum As Object In columns

                ' Columna looks up one column by name. When the returned entry's first name is
                ' empty, the column keeps the basic look.
                Migrar = Configuracion.Columna(acolum.name)

                If Migrar.NombreCol(0) <> "" Then
                    acolum.visible = Migrar.Visible(0)
                    acolum.HeaderStyles.Default.Background = Migrar.ColorDefault(0)
                    acolum.HeaderStyles.MouseOver.Background = Migrar.ColorMouse(0)
                    ' Cells get a lighter shade of the header's first default colour, so the body
                    ' matches the header.
                    acolum.CellStyles.Default.Background = New Style.Background(ControlPaint.Light(Migrar.ColorDefault(0).Color1))
                End If

            Next

        Catch ex As Exception
            mvarConfiguracionActiva = ""
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    Private Sub Establecer_Configuracion_Basica()

        '--- permite poner la configuracion del SuperGrid a BASICA: columnas visibles, cabeceras y celdas sin imagen ni fondo propios

        Try

            Dim columns As GridColumnCollection
            columns = superGridControl1.PrimaryGrid.Columns

            For Each Ocolum As Object In columns

                Ocolum.visible = True
                Ocolum.HeaderStyles.Default.Image = Nothing
                Ocolum.HeaderStyles.Default.Background = Nothing
                Ocolum.HeaderStyles.MouseOver.Background = Nothing
                Ocolum.CellStyles.Default.Background = Nothing

            Next

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnBorrarConfig_Click(sender As Object, e As EventArgs) Handles btnBorrarConfig.Click

        '--- Eliminamos la configuración activa

        Try

            ' The basic layout is never deleted; its name is fixed and it isn't stored in
            ' settings.
            If mvarConfiguracionActiva = CTE_CONFIG_BASICA Then Exit Sub

            If MsgBoxOni("La configuración actual será eliminada del menú: " & mvarConfiguracionActiva & " ¿Deséa contiuar?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "Borrar configuración") = vbYes Then

                Dim Lista1() As String = Split(My.Settings.ConfigSuperGrid, "[CONFIGSG]")
                Dim Tag() As String = {}
                Dim strNuevaConf As String = ""

                '--- Recorro las configuraciones que hay y guardo las que no se eliminan
                For count As Integer = 0 To Lista1.Count - 1

                    Tag = Split(Lista1(count), ";")

                    ' The settings string is rebuilt keeping every record except the active
                    ' layout, basic, and empty pieces. Each kept record is followed again by
                    ' "[CONFIGSG]", matching the format the loader splits on.
                    If Tag(0) <> mvarConfiguracionActiva And Tag(0) <> CTE_CONFIG_BASICA And Tag(0) <> "" Then
                        strNuevaConf = strNuevaConf & Lista1(count) & "[CONFIGSG]"
                    End If

                Next

                My.Settings.ConfigSuperGrid = strNuevaConf
                ' Saving makes the removal persist to later sessions, not only to this window.
                My.Settings.Save()

                ' The in-memory list and the menu are updated by name, so the menu item's Name
                ' must match the layout key.
                lstConf.Remove(mvarConfiguracionActiva)
                btnImportarConfig.SubItems.Remove(mvarConfiguracionActiva)

            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

#End Region

#Region "Propiedades del formulario"

#Region "Variables"

    Public mvarEstaMaximizadoRealmente As Boolean = False
    Public mvarActualizando As Boolean = False

    ''' <summary>
    ''' Window size and position for the normal, non-maximized state.
    ''' </summary>
    Public mvarSizeNormal As New Point(840, 520)
    Public mvarPosNormal As New Point(10, 10)

#End Region

    Private _Rand As New Random

#End Region

End Class
