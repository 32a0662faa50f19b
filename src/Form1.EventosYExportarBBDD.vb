' Holds the main window's button, side-panel and form-lifecycle handlers, plus a CSV export of
' sensor readings from the MySQL database. Form1_Load reads the saved connection string, theme and
' station list from settings. It rebuilds the EstacionMMB03 array, whose indexes later key the
' tree nodes ("index_SENSOR") that Recopilar_Datos_BBDD inspects to decide what to export. The
' tiling and marker handlers walk the MDI children and act only on frmGraf_XY_Polar and
' frmGraf_Profundidad windows, matched by Name. FuncionDeDelegado_ProgressBar can be called from
' any thread and marshals itself onto the UI thread before drawing the progress bar.
Imports MivaTia.ModEstructura
Imports MivaTia.ModConstantes
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.ComponentModel

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm

#Region "DELEGADOS"

    Delegate Sub Delegate_Mostrar_Barra_ProgresoAbrirEstaciones(Mostrar As Boolean)
    Delegate Sub Delegate_MostrarCalculando(Mostrar As Boolean)
    ''' <summary>
    ''' Delegate type that FuncionDeDelegado_ProgressBar uses to re-invoke itself through Me.Invoke
    ''' when called off the UI thread.
    ''' </summary>
    Delegate Sub Delegate_ProgressBar(ValueIn As Integer)
    Delegate Sub Delegate_CerrarFormulario(ind As Integer)
    Delegate Sub Delegate_ActualizarLabelInfo(textoIn As String)
    Delegate Sub Delegate_Actualizar_FechaIni(FechaIn As Date)
    Delegate Sub Delegate_Actualizar_FechaFin(FechaIn As Date)
    Delegate Sub Delegate_ActualizarTreeView()
    Delegate Sub Delegate_ActualizarGraficosActivos()
#End Region

#Region "EVENTOS BOTONES"
    ''' <summary>
    ''' Tiles every chart window in a square-ish grid: columns per row equal the rounded-up square
    ''' root of the chart count, and rows fill top to bottom.
    ''' </summary>
    Private Sub btnOrdenarCuadros_Click(sender As Object, e As EventArgs) Handles btnOrdenarCuadros.Click

        Try

            Dim posX As Integer = 5
            Dim posY As Integer = 5

            Dim stepX As Integer = 0
            Dim stepY As Integer = 0

            ' Example: 5 charts gives Sqrt(5)=2.236, rounded up to 3 columns, so rows hold 3 and
            ' then 2 windows. The Double result is narrowed to Integer, and a count of 0 is forced
            ' to 1 to avoid dividing by zero.
            Dim numForms As Integer = Math.Ceiling(Math.Sqrt(Numero_Formulario_Graficos()))
            If numForms = 0 Then numForms = 1

            Dim i As Integer = 1
            For Each _Mdii In Me.MdiChildren
                If _Mdii.Name = frmGraf_XY_Polar.Name Then
                    With CType(_Mdii, frmGraf_XY_Polar)
                        If .WindowState = FormWindowState.Minimized Then 'Si estaba minimizada, le he puesto formato
                            .FormBorderStyle = FormBorderStyle.None
                        End If

                        ' Cell size is computed only once, from the parent of the first matching
                        ' chart, and then reused for all of them. Example: a parent width of 930
                        ' gives Floor(900/3)=300 pixels per cell.
                        If stepX + stepY = 0 Then
                            stepX = Math.Floor((.Parent.Width - 30) / numForms)
                            stepY = Math.Floor((.Parent.Height - 50) / numForms)
                        End If

                        ' Cargar todos los VISIBLES (no si los ha cerrado)
                        .mvarActualizandoPropiedadesPorCodigo = True
                        ' The window must be Normal before Location and Size take effect; a
                        ' minimized or maximized MDI child ignores them.
                        .WindowState = FormWindowState.Normal
                        .Location = New Point(posX, posY)
                        .Size = New Point(stepX, stepY)
                        .mvarActualizandoPropiedadesPorCodigo = False
                        .Activate()

                        ' Cells are separated by 1 pixel. When i reaches numForms the row is full,
                        ' so x returns to the left margin and y moves down one cell.
                        posX = posX + stepX + 1
                        If i = numForms Then
                            i = 0
                            posX = 5
                            posY = posY + stepY + 1
                        End If
                        i += 1
                        ' Persists the new layout of this chart so it can be restored with the
                        ' same position, size and state.
                        Guardar_FormsMDI_Propiedades(.Text, .Tag, .mvarTipoGrafico, .Location, .Size, .WindowState)

                    End With
                ElseIf _Mdii.Name = frmGraf_Profundidad.Name Then
                    With CType(_Mdii, frmGraf_Profundidad)
                        If .WindowState = FormWindowState.Minimized Then 'Si estaba minimizada, le he puesto formato
                            .FormBorderStyle = FormBorderStyle.None
                        End If

                        ' Same grid step as the XY/polar branch. Both chart types share posX,
                        ' posY, i and the step, so mixed windows fill one common grid.
                        If stepX + stepY = 0 Then
                            stepX = Math.Floor((.Parent.Width - 30) / numForms)
                            stepY = Math.Floor((.Parent.Height - 50) / numForms)
                        End If

                        ' Cargar todos los VISIBLES (no si los ha cerrado)
                        .mvarActualizandoPropiedadesPorCodigo = True
                        .WindowState = FormWindowState.Normal
                        .Location = New Point(posX, posY)
                        .Size = New Point(stepX, stepY)
                        .mvarActualizandoPropiedadesPorCodigo = False
                        .Activate()

                        posX = posX + stepX + 1
                        If i = numForms Then
                            i = 0
                            posX = 5
                            posY = posY + stepY + 1
                        End If
                        i += 1

                        Guardar_FormsMDI_Propiedades(.Text, .Tag, .mvarTipoGrafico, .Location, .Size, .WindowState)

                    End With
                End If
            Next

        Catch ex As Exception
            ' After an error, the flag on XY/polar charts is cleared so none is left marked as
            ' being updated by code. Depth charts are not reset here.
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Try
                For Each _Mdii In Me.MdiChildren.OfType(Of frmGraf_XY_Polar)()
                    With _Mdii
                        If .Name = frmGraf_XY_Polar.Name Then
                            .mvarActualizandoPropiedadesPorCodigo = False
                        End If
                    End With
                Next
            Catch exc As Exception

            End Try
        End Try

    End Sub


    ''' <summary>
    ''' When stations are loaded, asks Cerrar_Formulario to close the windows of each station index
    ''' in turn. Without stations it simply closes the XY/polar chart windows.
    ''' </summary>
    Private Sub btnCerrarTodo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCerrarTodo.Click
        Try
            If Not IsNothing(EstacionMMB03) Then

                For i = 0 To EstacionMMB03.Count - 1
                    Cerrar_Formulario(i, "", "")
                Next
            Else

                For Each _Mdii In Me.MdiChildren
                    If _Mdii.Name = frmGraf_XY_Polar.Name Then
                        _Mdii.Close()
                    End If
                Next
            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub
    Private Sub btnPosicion_Click(sender As Object, e As EventArgs) Handles btnPosicion.Click
        Try
            ' Each click opens a new buoy-position window as an MDI child; existing ones are not
            ' reused.
            Dim _frmBoyas As New frmPosicionBoyas
            _frmBoyas.MdiParent = Me
            _frmBoyas.Show()

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

#End Region
#Region "EVENTOS BARRA LATERAL"
    Private Sub sldHoras_ValueChanged(sender As Object, e As EventArgs) Handles sldHoras.ValueChanged
        Try
            ' A slider value of 0 selects the explicit date-range mode and enables the start/end
            ' date buttons. Any other value means "last N hours" and locks them.
            If sldHoras.Value = 0 Then
                lblUltimasHoras.Text = "Rango fechas."
                btnFechaIni.Enabled = True
                btnFechaFin.Enabled = True
            Else
                lblUltimasHoras.Text = sldHoras.Value & " horas."
                btnFechaIni.Enabled = False
                btnFechaFin.Enabled = False
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            'Conexión guardada; si no hay o no conecta se pide al usuario
            RUTA = frmSetup.LeerCadenaConexion_Settings()
            ' RUTA holds the connection string. The setup dialog opens when nothing is saved or
            ' the test connection fails, and loading continues after it closes.
            If RUTA = "" OrElse Not ProbarConexionConBD(RUTA) Then frmSetup.ShowDialog()

            'Tema del escritorio guardado
            If My.Settings.setNameColor <> "" Then
                ' The theme is restored only when a colour name was saved, so a first run keeps
                ' the designer's default style.
                StyleManager1.ManagerStyle = My.Settings.setManagerStyle
                StyleManager1.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(My.Settings.setCanvasColor, My.Settings.setBaseColor)
            End If
            Configurar_Estilos_TreeView_Estaciones()

            'Estaciones guardadas (alias<TAB>clave por línea), como las añade frmAddEstacion. La lista se
            'rehace desde cero: si el formulario se cierra y se vuelve a mostrar no se duplican.
            EstacionMMB03 = Nothing
            If My.Settings.ClavesEstaciones <> "" Then
                For Each linea As String In Split(My.Settings.ClavesEstaciones, vbNewLine)
                    Dim aclave() As String = Split(linea, vbTab)
                    ' The array grows by one slot per saved line, so station i is stored at index
                    ' i. That index is also handed to the submenu and reused in the tree-node keys
                    ' read by the export.
                    Dim iEstacion As Integer = If(IsNothing(EstacionMMB03), 0, EstacionMMB03.Length)
                    ReDim Preserve EstacionMMB03(iEstacion)
                    ' Each line must be alias, TAB, numeric id. A line without a tab, or with a
                    ' non-numeric id, throws here. The Catch below reports it and the remaining
                    ' load steps are skipped.
                    EstacionMMB03(iEstacion).MMB03_ID = CType(aclave(1), Integer)
                    EstacionMMB03(iEstacion).MMB03_Alias = aclave(0)
                    Incluir_Estaciones_SubMenu(aclave(0), btnAddEstacion, iEstacion)
                    EstacionMMB03(iEstacion).Inicializar()
                Next
                ' The tree is rebuilt only when at least one station was loaded.
                Actualizar_TreeView()
            End If

            Cargar_ListasConf_DesdeSettings()
            ' Calls the change handler by hand so the initial sampling value is applied as if the
            ' user had set it.
            nudMuestreo_ValueChanged(nudMuestreo, EventArgs.Empty)
            Mostrar_Ready(Me, True)
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub tmrClock_Tick(sender As Object, e As EventArgs) Handles tmrClock.Tick
        ' Shows the time, then the day, the month name in the current culture capitalised as a
        ' proper noun, and the year, refreshed on every timer tick.
        lblFechaHora.Text = Format(Now, "HH:mm:ss dd-") & StrConv(MonthName(Now.Month), VbStrConv.ProperCase) & Format(Now, "-yyyy")
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        ' Saves the configuration lists back to settings before the window closes, mirroring
        ' Cargar_ListasConf_DesdeSettings in Form1_Load.
        Guardar_ListasConf_EnSettings()
    End Sub
    ''' <summary>
    ''' Turns point markers on or off for every chart series to match the checkbox. Errors are
    ''' swallowed so a failing chart does not interrupt the user.
    ''' </summary>
    Private Sub ChkMostrarPtosGraficas_CheckedChanged(sender As Object, e As EventArgs) Handles chkMostrarPtosGraficas.CheckedChanged
        Try

            For Each _Mdii In Me.MdiChildren
                If _Mdii.Name = frmGraf_XY_Polar.Name Then
                    With CType(_Mdii, frmGraf_XY_Polar)
                        For Each Serie In .Chart1.Series
                            ' Statistic series (names containing _max, _min or _med, which also
                            ' covers _mediana) never get markers on XY/polar charts, whatever the
                            ' checkbox says.
                            If InStr(Serie.Name, "_max") > 0 Or InStr(Serie.Name, "_min") > 0 Or InStr(Serie.Name, "_med") > 0 Or InStr(Serie.Name, "_mediana") > 0 Then
                                Serie.MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                            ElseIf chkMostrarPtosGraficas.Checked Then
                                Serie.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                            Else
                                Serie.MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                            End If
                        Next
                    End With
                ElseIf _Mdii.Name = frmGraf_Profundidad.Name Then
                    With CType(_Mdii, frmGraf_Profundidad)
                        For Each Serie In .Chart1.Series
                            ' Depth charts have no such exception; every series follows the
                            ' checkbox.
                            If chkMostrarPtosGraficas.Checked Then
                                Serie.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
                            Else
                                Serie.MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                            End If
                        Next
                    End With
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Asks for a target file and runs the export. Recopilar_Datos_BBDD shows its own messages for
    ''' every failure, so this handler only reports success and resets the cursor.
    ''' </summary>
    Private Sub btnExportarBBDD_Click(sender As Object, e As EventArgs) Handles btnExportarBBDD.Click
        Try
            Dim mySaveFileDialog As New SaveFileDialog
            mySaveFileDialog.Filter = "csv files (*.csv)|*.csv"
            mySaveFileDialog.FilterIndex = 1
            mySaveFileDialog.RestoreDirectory = True

            If mySaveFileDialog.ShowDialog() = DialogResult.OK Then
                If mySaveFileDialog.FileName <> "" Then
                    Me.Cursor = Cursors.WaitCursor
                    Me.Refresh()
                    If Recopilar_Datos_BBDD(mySaveFileDialog.FileName) Then
                        MsgBoxOni("Fichero guardado.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")
                        Me.Cursor = Cursors.Default
                    End If
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after a file is written. The loops stop and write the first checked sensor
    ''' found, in station order and then enum order. Every path through a checked node returns, so
    ''' any further checked sensors are not exported in the same call.
    ''' </summary>
    Private Function Recopilar_Datos_BBDD(RutaIn As String) As Boolean
        Try
            Dim EstaSeleccionado As Boolean = False
            Dim dt As DataTable = New DataTable
            Dim sql As String

            Dim minFila As Integer = -1
            Dim maxFila As Integer = -1

            ' Seconds are fixed at 0 for the start and 59 for the end so both minutes are
            ' included. Example: 10:15 to 10:20 covers 10:15:00 through 10:20:59.
            Dim FechaIni As Date = New Date(dtiFechaIni.Value.Year, dtiFechaIni.Value.Month, dtiFechaIni.Value.Day, dtiFechaIni.Value.Hour, dtiFechaIni.Value.Minute, 0)
            Dim FechaFin As Date = New Date(dtiFechaFin.Value.Year, dtiFechaFin.Value.Month, dtiFechaFin.Value.Day, dtiFechaFin.Value.Hour, dtiFechaFin.Value.Minute, 59)
            If FechaIni >= FechaFin Then
                MsgBoxOni("La Fecha inicial debe ser inferior a la Fecha final.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Return False
            End If

            For j = 0 To EstacionMMB03.Length - 1
                For Each Sensor In [Enum].GetValues(GetType(CTE_SENSORES))
                    ' MMB03 is part of the sensor enum but is skipped here, so only per-sensor
                    ' nodes are looked up.
                    If Sensor.ToString <> "MMB03" Then
                        EstaSeleccionado = False
                        ' Tree nodes are keyed as station index, underscore, sensor name, for
                        ' example "0_CTD" for the CTD of the first loaded station. The search is
                        ' recursive.
                        Dim node() As DevComponents.AdvTree.Node = advEstaciones.Nodes.Find(j & "_" & Sensor.ToString, True)
                        If node.Length > 0 Then

                            EstaSeleccionado = node(0).Checked

                            If EstaSeleccionado Then
                                If MsgBoxOni("Se procederá a exportar el sensor: " & Sensor.ToString & " de la " & EstacionMMB03(j).MMB03_Alias & " entre las fechas: " & Format(FechaIni, "G") & " y " & Format(FechaFin, "G") & ". ¿Continuar?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "") = MsgBoxResult.No Then
                                    Return False
                                End If

                                ' Builds the same bounds as FechaIni/FechaFin in the yyyy-MM-dd
                                ' HH:mm:ss text form that MySQL compares against.
                                Dim FechaIniStr As String = dtiFechaIni.Value.Year & "-" & dtiFechaIni.Value.Month.ToString.PadLeft(2, "0") & "-" & dtiFechaIni.Value.Day.ToString.PadLeft(2, "0") & " " &
                                    dtiFechaIni.Value.Hour.ToString.PadLeft(2, "0") & ":" & dtiFechaIni.Value.Minute.ToString.PadLeft(2, "0") & ":00"
                                Dim FechaFinStr As String = dtiFechaFin.Value.Year & "-" & dtiFechaFin.Value.Month.ToString.PadLeft(2, "0") & "-" & dtiFechaFin.Value.Day.ToString.PadLeft(2, "0") & " " &
                                  dtiFechaFin.Value.Hour.ToString.PadLeft(2, "0") & ":" & dtiFechaFin.Value.Minute.ToString.PadLeft(2, "0") & ":59"
                                ' ADDTIME joins the separate date and time columns of the sensor
                                ' table into one timestamp, so the BETWEEN test applies to the
                                ' full date and time.
                                Dim Where As String = "WHERE idMMB03=" & EstacionMMB03(j).MMB03_ID &
                                    " AND (ADDTIME(fecha" & Sensor.ToString & ", hora" & Sensor.ToString & ")  BETWEEN '" & FechaIniStr & "' AND '" & FechaFinStr & "')"

                                Me.Cursor = Cursors.WaitCursor
                                ' Step one of the export finds the first and last row numbers
                                ' inside the time window. Rows are then fetched by that numfila
                                ' range rather than by timestamp again.
                                sql = "SELECT MIN(numfila" & Sensor.ToString & ") AS minFila, MAX(numfila" & Sensor.ToString & ") AS maxFila FROM " & Sensor.ToString & "_datos " & Where

                                Dim dataAdapter As New MySqlDataAdapter
                                If ObtenerTabla(sql, dataAdapter, dt) Then

                                    ' MIN/MAX still return one row when nothing matches, but with
                                    ' NULL values. The DBNull check is what detects an empty time
                                    ' window.
                                    If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item("minFila")) Then
                                        minFila = dt.Rows(0).Item("minFila")
                                        maxFila = dt.Rows(0).Item("maxFila")

                                        Dim SelectColumnas As String = ""
                                        ' Each known sensor has an explicit column list that fixes
                                        ' the column order in the file. Any other sensor name
                                        ' exports every column with *.
                                        Select Case UCase(Sensor.ToString)
                                            Case "ADCP"
                                                SelectColumnas = "numfilaADCP, fechaADCP, horaADCP, idMMB03, numceldaADCP, profundidadADCP, velocidadzADCP, velocidadADCP, direccionADCP, amplitudADCP, amplitudBeam1ADCP, amplitudBeam2ADCP, amplitudBeam3ADCP, correlacionADCP, correlacionBeam1ADCP, correlacionBeam2ADCP, correlacionBeam3ADCP, rawADCP, numPaquete"
                                            Case "CTD"
                                                SelectColumnas = "numfilaCTD, fechaCTD, horaCTD, idMMB03, idCTD, idIntCTD, numSerieCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, muestraCTD, vmainCTD, vlithCTD, samplenumbersCTD, freeCTD, statuscableCTD, rawCTD"
                                            Case "METEO"
                                                SelectColumnas = "numfilaMETEO, fechaMETEO, horaMETEO, idMMB03, VelVientoMediaMETEO, RafagaVientoMETEO, DireccionVientoMETEO, DireccionRafagaVientoMETEO, TemperaturaAireMETEO, HumedadRelativaMETEO, PuntoRocioMETEO, PresionAireMETEO, TendenciaPresionAireMETEO, EstadoMarMETEO, numPaquete"
                                            Case "OLAS"
                                                SelectColumnas = "numfilaOLAS, fechaOLAS, horaOLAS, idMMB03, numolasOLAS, alturasignificanteOLAS, alturasignificante10OLAS, alturapromedioOLAS, alturamaximaOLAS, periodopicoOLAS, periodo3OLAS, periodo10OLAS, periodopromedioOLAS, periodomaximoOLAS, direccionmediaOLAS, dispersionmediaOLAS, rawOLAS, FlagHeadingOLAS, FlagAlignOLAS, numPaquete"
                                            Case Else
                                                SelectColumnas = "*"
                                        End Select
                                        SelectColumnas = " " & SelectColumnas & " "

                                        ' Selects every row of this station whose numfila lies
                                        ' between the two bounds, inclusive, newest row number
                                        ' first. Rows inside that number range are included even
                                        ' if their own timestamp falls outside the dates.
                                        sql = "SELECT " & SelectColumnas & " FROM " & Sensor.ToString & "_datos " & "WHERE idMMB03=" & EstacionMMB03(j).MMB03_ID &
                                            " AND '" & minFila & "' <= numfila" & Sensor.ToString & " AND numfila" & Sensor.ToString & " <= '" & maxFila & "' ORDER BY numfila" & Sensor.ToString & " DESC"

                                        dataAdapter = New MySqlDataAdapter
                                        If ObtenerTabla(sql, dataAdapter, dt) Then

                                            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then

                                                Dim lnea As String = ""

                                                'Cabeceras:
                                                lnea = Format(FechaIni, "G") & vbTab & Format(FechaFin, "G") & vbTab & EstacionMMB03(j).MMB03_Alias & vbTab & vbCrLf
                                                For ii = 0 To dt.Columns.Count - 1
                                                    lnea &= dt.Columns(ii).ColumnName & vbTab
                                                Next
                                                lnea &= vbCrLf

                                                ' insert text
                                                Dim row As DataRow
                                                ' False means an existing file at the chosen path is
                                                ' overwritten, not appended to. Output is UTF-8.
                                                Using myStream As New StreamWriter(RutaIn, False, System.Text.Encoding.UTF8)
                                                    For ii = 0 To dt.Rows.Count - 1
                                                        row = dt.Rows(ii)
                                                        For jj = 0 To dt.Columns.Count - 1
                                                            ' The header text is still in lnea on the first
                                                            ' pass, so it is written in the same WriteLine as
                                                            ' the first data row. lnea is then emptied for the
                                                            ' following rows.
                                                            lnea &= row(jj).ToString & vbTab
                                                        Next
                                                        If lnea <> "" Then
                                                            myStream.WriteLine(lnea)
                                                            myStream.Flush() 'Mete en el StreamWrite los datos que lleve escritos hasta este punto
                                                            lnea = ""
                                                        End If
                                                    Next
                                                    myStream.Close()
                                                End Using

                                                Me.Cursor = Cursors.Default

                                                Return True
                                            Else
                                                Me.Cursor = Cursors.Default
                                                ' Reached when the row-number range query returns no
                                                ' rows.
                                                MsgBox("No hay datos coincidentes con la consulta. No hay nada que exportar.", MsgBoxStyle.Exclamation)
                                                Return False
                                            End If
                                        Else
                                            Me.Cursor = Cursors.Default
                                            ' ObtenerTabla reported a failure on the second query.
                                            MsgBox("Error durante la consulta. No hay nada que exportar.", MsgBoxStyle.Exclamation)
                                            Return False
                                        End If
                                    Else
                                        Me.Cursor = Cursors.Default
                                        MsgBox("No hay datos coincidentes con la consulta. No hay nada que exportar.", MsgBoxStyle.Exclamation)
                                        Return False
                                    End If
                                Else
                                    Me.Cursor = Cursors.Default
                                    ' ObtenerTabla reported a failure on the min/max query, so no
                                    ' range could be determined.
                                    MsgBox("Error durante la consulta. No hay nada que exportar.", MsgBoxStyle.Exclamation)
                                    Return False
                                End If
                            End If

                        End If ' node.length>0
                    End If ' Sensor <> "MMB03"
                Next
            Next
            ' Reaching this point means no visited node was checked, including the case of no
            ' loaded stations. Every checked node has already returned above.
            If Not EstaSeleccionado Then
                Me.Cursor = Cursors.Default
                MsgBox("No ha seleccionado ningún sensor. No hay nada que exportar.", MsgBoxStyle.Exclamation)
                Return False
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Draws progress as a percentage: pbarArriba is an orange strip stretched over pbarAbajo. Safe
    ''' to call from worker threads because it re-enters itself on the UI thread.
    ''' </summary>
    Public Sub FuncionDeDelegado_ProgressBar(ValueIn As Integer)
        If Me.InvokeRequired Then
            Dim d As New Delegate_ProgressBar(AddressOf FuncionDeDelegado_ProgressBar)
            ' Invoke blocks until the UI-thread call finishes, so the caller resumes only after
            ' the bar has been redrawn.
            Me.Invoke(d, New Object() {ValueIn})
            Return
        End If

        ' Any positive value makes the strip visible. A value of 0 only shrinks it to zero width
        ' and leaves its visibility unchanged.
        If ValueIn > 0 Then
            pbarArriba.Visible = True
            pbarArriba.BackColor = Color.Orange
            pbarArriba.BringToFront()
        End If
        ' Width is a linear share of the track minus a 2-pixel border. Example: a 202-pixel track
        ' at 50 gives 200/100*50 = 100 pixels.
        pbarArriba.Width = CInt((pbarAbajo.Width - 2) / 100 * ValueIn)
        ' Caps the strip 4 pixels short of the track. Example: at 100 on a 202-pixel track the raw
        ' 200 is cut to 198.
        If pbarArriba.Width > pbarAbajo.Width - 4 Then
            pbarArriba.Width = pbarAbajo.Width - 4
        End If
        pbarArriba.Refresh()
        pnlLateral.Refresh()
        ' At exactly 100 the strip is hidden, which ends the progress display. Values above 100
        ' are only capped in width and are not hidden.
        If ValueIn = 100 Then
            pbarArriba.Visible = False
            pbarArriba.Text = ""
        End If
    End Sub

End Class
