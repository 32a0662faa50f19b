Imports MivaTia
Imports System.Reflection
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevComponents.AdvTree
Imports MySql.Data.MySqlClient

''' <summary>Station tree, Update drawing the charts, chart window tools, import.</summary>
Public Class GraficosTests

    ''' <summary>
    ''' Public and non-public instance members are both searched, so reflection finds the private
    ''' methods and fields used below on Form1, frmGraf_XY_Polar and the tree control.
    ''' </summary>
    Private Const PRIVADO As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>Form1 with stations MMB03_A (node "0") and MMB03_B (node "1"), last 72 hours, no chart open, nothing checked.</summary>
    Private Shared Function Principal() As Form1
        Dim f = Ui.Principal()
        Ui.Run(Sub()
                   Dim n0 = f.advEstaciones.FindNodeByName("0"), n1 = f.advEstaciones.FindNodeByName("1")
                   ' The stations are rebuilt only when node "0" or "1" is missing or carries a
                   ' different text; the node texts start with a space.
                   If n0 Is Nothing OrElse n1 Is Nothing OrElse n0.Text <> " MMB03_A" OrElse n1.Text <> " MMB03_B" Then
                       'Como en un arranque sin estaciones: A primero, B después
                       Ui.Ajustes.ClavesEstaciones = ""
                       ' Clearing the station array, the saved keys and the button entries before
                       ' adding A and then B gives A node "0" and B node "1".
                       EstacionMMB03 = Nothing
                       f.btnAddEstacion.SubItems.Clear()
                       Ui.AnadirEstacion("MMB03_A", "101")
                       Ui.AnadirEstacion("MMB03_B", "102")
                   End If
                   ' Closing every child window means Ventana later finds only the windows this
                   ' test opened.
                   For Each c In f.MdiChildren
                       c.Close()
                   Next
                   f.sldHoras.Value = 72
                   f.chkDireccionCartesiana.Checked = False
                   f.chkCTD_9graficas.Checked = False
                   f.chkMarcarOperaciones.Checked = False
                   f.chkMostrarPtosGraficas.Checked = True
                   'Selección guardada por otras ejecuciones: se desmarca todo
                   f.mvarEstablecerClavesPorCodigo = True
                   Desmarcar(f.advEstaciones.Nodes(0))
                   f.mvarEstablecerClavesPorCodigo = False
                   f.Actualizar_lstClavesSeleccionada()
               End Sub)
        ' Confirms that station A ended up as node "0" before the caller relies on it.
        Assert.Equal(" MMB03_A", Ui.Run(Function() f.advEstaciones.FindNodeByName("0").Text))
        Return f
    End Function

    ''' <summary>
    ''' Unchecks the node and then, recursively, every node below it.
    ''' </summary>
    Private Shared Sub Desmarcar(n As Node)
        n.Checked = False
        For Each h As Node In n.Nodes
            Desmarcar(h)
        Next
    End Sub

    ''' <summary>
    ''' Returns the first MDI child of type T whose title matches exactly, leading spaces included,
    ''' or Nothing when there is none.
    ''' </summary>
    Private Shared Function Ventana(Of T As Form)(f As Form1, titulo As String) As T
        Return Ui.Run(Function() f.MdiChildren.OfType(Of T).FirstOrDefault(Function(v) v.Text = titulo))
    End Function

    ''' <summary>
    ''' Invokes a Form1 method by name through reflection and returns its result boxed as Object.
    ''' GetMethod returns Nothing for an unknown name, and exceptions thrown inside the method
    ''' arrive wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Function Llamar(f As Form1, metodo As String, ParamArray args() As Object) As Object
        Return Ui.Run(Function() GetType(Form1).GetMethod(metodo, PRIVADO).Invoke(f, args))
    End Function

    ''' <summary>What the window's Exportar does once the save dialog returns the file name.</summary>
    Private Shared Sub Exportar(v As frmGraf_XY_Polar, ruta As String)
        ' Clears the messages first, so the caller can look for "Fichero guardado." coming from
        ' this export alone.
        Ui.Mensajes.Clear()
        Ui.Run(Sub() GetType(frmGraf_XY_Polar).GetMethod("Exportar_Fichero", PRIVADO).Invoke(v, {ruta}))
    End Sub

    ''' <summary>
    ''' Reads the expected values straight from the test database on its own connection, apart from
    ''' the forms, so the charts are checked against an independent source.
    ''' </summary>
    Private Shared Function Filas(sql As String) As DataTable
        Dim dt As New DataTable
        Using cn As New MySqlConnection(Ui.RUTA_PRUEBAS)
            Using ad As New MySqlDataAdapter(sql, cn)
                ad.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Takes the first Y value of each point, in point order.
    ''' </summary>
    Private Shared Function Valores(s As Series) As Double()
        Return s.Points.Cast(Of DataPoint).Select(Function(p) p.YValues(0)).ToArray()
    End Function

    <Fact>
    Public Sub ArbolEstacion_CapaMarcaCanales_YMarcarOperaciones()
        ' Checking a depth layer must check both of its channels, speed and direction, but none of
        ' their statistic children and nothing at any other depth. The first flag kept for the
        ' channel in lstTreeViewPropiedades must follow the check.
        Dim f = Principal()
        Ui.Run(Sub()
                   Ui.Marcar(f, "0_ADCP_2.50")
                   Dim vel = f.advEstaciones.FindNodeByName("0_ADCP_2.50_vel")
                   Assert.True(vel.Checked)
                   Assert.True(f.advEstaciones.FindNodeByName("0_ADCP_2.50_dir").Checked)
                   Assert.False(f.advEstaciones.FindNodeByName("0_ADCP_7.00_vel").Checked)
                   Assert.All(vel.Nodes.Cast(Of Node), Sub(h) Assert.False(h.Checked))
                   Assert.True(CType(lstTreeViewPropiedades("0_ADCP_2.50_vel"), Boolean())(0))

                   f.chkMarcarOperaciones.Checked = True
                   ' Turning on the operations box checks, in this order, the maximum, minimum,
                   ' mean and median children of the checked channel only; the 7.00 m channel
                   ' stays unchecked.
                   Assert.Equal({"0_ADCP_2.50_vel_max", "0_ADCP_2.50_vel_min", "0_ADCP_2.50_vel_med", "0_ADCP_2.50_vel_mediana"},
                                vel.Nodes.Cast(Of Node).Where(Function(h) h.Checked).Select(Function(h) h.Name).ToArray())
                   Assert.False(f.advEstaciones.FindNodeByName("0_ADCP_7.00_vel_max").Checked)
                   f.chkMarcarOperaciones.Checked = False
                   Assert.All(vel.Nodes.Cast(Of Node), Sub(h) Assert.False(h.Checked))

                   ' Unchecking the layer clears both the channel node and its stored flag.
                   Ui.Marcar(f, "0_ADCP_2.50", False)
                   Assert.False(vel.Checked)
                   Assert.False(CType(lstTreeViewPropiedades("0_ADCP_2.50_vel"), Boolean())(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub ArbolEstacion_RehacerConError_NoQuedaSinRepintar()
        ' A sensor with an empty channel list makes the tree rebuild fail. Once the list is
        ' restored and the tree rebuilt, the tree's private update depth must be back to 0.
        Dim f = Principal()
        Ui.Run(Sub()
                   'Un sensor sin lista de canales hace fallar la reconstrucción del árbol
                   Dim canales = EstacionMMB03(0).lstCanales
                   EstacionMMB03(0).lstCanales = New SortedList
                   f.Actualizar_TreeView()
                   EstacionMMB03(0).lstCanales = canales
                   f.Actualizar_TreeView()
                   Assert.Equal(0, CInt(f.advEstaciones.GetType().GetField("_UpdateDepth", PRIVADO).GetValue(f.advEstaciones)))
               End Sub)
    End Sub

    <Fact>
    Public Sub Actualizar_SeriesPorProfundidad_Polar_Perfil_Estadisticos_Comparativa()
        ' Checks two speed layers, one direction layer, the instantaneous CTD node and two nodes
        ' with the "-1" prefix. The "-1" nodes feed the windows titled as the buoy comparison,
        ' which are checked below.
        Dim f = Principal()
        Ui.Run(Sub()
                   Ui.Marcar(f, "0_ADCP_2.50_vel")
                   Ui.Marcar(f, "0_ADCP_7.00_vel")
                   Ui.Marcar(f, "0_ADCP_2.50_dir")
                   Ui.Marcar(f, "0_CTD_Instantaneas")
                   Ui.Marcar(f, "-1_OLAS_0_alt3")
                   Ui.Marcar(f, "-1_ADCP_2.50_vel")
               End Sub)
        'Una sonda más (30 m) cuya última lectura es de dos horas antes: no entra en el perfil instantáneo
        Ui.Sql("INSERT INTO CTD_datos (fechaCTD, horaCTD, datetimeCTD, idMMB03, idCTD, numSerieCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD) " &
            "SELECT DATE(t), TIME(t), t, 101, 4, 5104, 30, 11.5, 40, 30.2, 6, 35.7, 1495 FROM (SELECT MAX(datetimeCTD) - INTERVAL 2 HOUR AS t FROM CTD_datos WHERE idMMB03 = 101) m")
        ' The extra probe row is deleted in Finally, so it is removed even when Actualizar throws
        ' and later tests do not see it.
        Try
            Ui.Actualizar(f)
        Finally
            Ui.Sql("DELETE FROM CTD_datos WHERE idCTD = 4")
        End Try
        ' The whole update must finish without raising a single message.
        Assert.Empty(Ui.Mensajes)

        Ui.Run(Sub()
                   'Velocidad: una serie por profundidad con los puntos de las filas
                   Dim vel = Ventana(Of frmGraf_XY_Polar)(f, " MMB03_A -  Sensor ADCP:  Velocidad")
                   Assert.NotNull(vel)
                   Assert.True(vel.Visible)
                   Assert.Equal({"Prof. = 2.50 m.", "Prof. = 7.00 m."}, vel.Chart1.Series.Cast(Of Series).Select(Function(s) s.Name).ToArray())
                   ' The series name is built with the invariant culture and two decimals, so
                   ' "2.5" becomes "Prof. = 2.50 m." and "7" becomes "Prof. = 7.00 m.". Each depth
                   ' is expected to have 72 rows in time order.
                   For Each prof In {"2.5", "7"}
                       Dim dt = Filas("SELECT velocidadADCP FROM ADCP_datos WHERE idMMB03 = 101 AND profundidadADCP = " & prof & " ORDER BY datetimeADCP")
                       Dim esperado = dt.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0))).ToArray()
                       Assert.Equal(72, esperado.Length)
                       Dim serie = vel.Chart1.Series("Prof. = " & CDec(prof).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & " m.")
                       Assert.Equal(esperado, Valores(serie), New TolDouble)
                       Assert.Equal(SeriesChartType.Line, serie.ChartType)
                   Next
                   'Estadísticos: máximo, mínimo, media y mediana por capa en las fichas
                   Dim estad = CType(vel.advResultados.DataSource, DataTable)
                   ' Eight rows come from 2 layers times 4 statistics: maximum, minimum, mean and
                   ' median.
                   Assert.Equal(8, estad.Rows.Count)
                   Dim max25 = Filas("SELECT MAX(velocidadADCP) FROM ADCP_datos WHERE idMMB03 = 101 AND profundidadADCP = 2.5").Rows(0)(0)
                   ' The value is compared as text formatted with "##0.00", so a maximum of 0.4567
                   ' must appear as "0.46".
                   Assert.Contains(estad.Rows.Cast(Of DataRow), Function(r) r("Capa") = "Prof. = 2.50 m." And r("Parametro") = "Máximo" And r("Valor") = Format(CDbl(max25), "##0.00"))

                   'Dirección: polar, un radio en la última dirección
                   Dim dir = Ventana(Of frmGraf_XY_Polar)(f, " MMB03_A -  Sensor ADCP:  Dirección")
                   Assert.NotNull(dir)
                   Dim sdir = dir.Chart1.Series("Prof. = 2.50 m.")
                   Assert.Equal(SeriesChartType.Polar, sdir.ChartType)
                   Dim ultima = CDbl(Filas("SELECT direccionADCP FROM ADCP_datos WHERE idMMB03 = 101 AND profundidadADCP = 2.5 ORDER BY datetimeADCP DESC LIMIT 1").Rows(0)(0))
                   ' The radius is the point whose Y is 1. Its X is the last direction taken Mod
                   ' 359 and then rounded, so 359.4 gives 0.4, which rounds to 0, and 200.6 gives
                   ' 201.
                   Assert.Equal(Math.Round(ultima Mod 359), sdir.Points.Cast(Of DataPoint).Single(Function(p) p.YValues(0) = 1).XValue)

                   'Perfil instantáneo CTD: profundidad hacia abajo, un punto por sonda
                   Dim temp = Ventana(Of frmGraf_Profundidad)(f, " MMB03_A -  Sensor CTD:  Temperatura - Profundidad.")
                   Assert.NotNull(temp)
                   ' The profile must still have four points, so the probe whose last reading is
                   ' two hours older is left out. The Y axis is reversed so that depth grows
                   ' downward.
                   Assert.Equal(4, temp.Chart1.Series(0).Points.Count)
                   Assert.True(temp.Chart1.ChartAreas(0).AxisY.IsReversed)

                   'Comparativa de boyas: una serie por estación
                   Dim comp = Ventana(Of frmGraf_XY_Polar)(f, " Compartiva general boyas -  Sensor OLAS:  Altura significante (1/3)")
                   Assert.NotNull(comp)
                   ' In the buoy comparison each station gets one series, named after the station.
                   Assert.Equal({"MMB03_A", "MMB03_B"}, comp.Chart1.Series.Cast(Of Series).Select(Function(s) s.Name).ToArray())
                   Dim altB = Filas("SELECT alturasignificanteOLAS FROM OLAS_datos WHERE idMMB03 = 102 ORDER BY datetimeOLAS").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0))).ToArray()
                   Assert.Equal(altB, Valores(comp.Chart1.Series("MMB03_B")), New TolDouble)
                   'La comparativa de una capa no la cierra la otra capa, desmarcada, del mismo canal
                   Dim compVel = Ventana(Of frmGraf_XY_Polar)(f, " Compartiva general boyas -  Sensor ADCP:  Velocidad")
                   Assert.NotNull(compVel)
                   ' In the comparison window each series name carries the station and the layer
                   ' depth.
                   Assert.Equal({"MMB03_A (2.50 m.)"}, compVel.Chart1.Series.Cast(Of Series).Select(Function(s) s.Name).ToArray())
               End Sub)

        'Desmarcar una capa quita su serie y deja la otra; desmarcar una variable del perfil cierra su ventana
        Ui.Run(Sub()
                   ' Unchecking the 7.00 m layer and the instantaneous temperature channel, then
                   ' updating, must drop that series and close the temperature profile window.
                   Ui.Marcar(f, "0_ADCP_7.00_vel", False)
                   Ui.Marcar(f, "0_CTD_Instantanea_temp", False)
               End Sub)
        Ui.Actualizar(f)
        Ui.Run(Sub() Assert.Equal({"Prof. = 2.50 m."}, Ventana(Of frmGraf_XY_Polar)(f, " MMB03_A -  Sensor ADCP:  Velocidad").Chart1.Series.Cast(Of Series).Select(Function(s) s.Name).ToArray()))
        Assert.Null(Ventana(Of frmGraf_Profundidad)(f, " MMB03_A -  Sensor CTD:  Temperatura - Profundidad."))

        'Cerrar una ventana de perfil quita su serie de las de la estación
        Ui.Run(Sub()
                   ' Closing the conductivity profile window must also remove its key from the
                   ' station's series list.
                   Assert.True(EstacionMMB03(0).lstSeries.ContainsKey("0_CTD_Instantanea_cond"))
                   Ventana(Of frmGraf_Profundidad)(f, " MMB03_A -  Sensor CTD:  Conductividad - Profundidad.").Close()
                   Assert.False(EstacionMMB03(0).lstSeries.ContainsKey("0_CTD_Instantanea_cond"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DireccionMultigrafica_UnaLlamadaPorNivel_AntesDeMostrarse()
        ' Calls Graficar_Formato_Direccion once per level on a multichart window that has not been
        ' shown yet. Each call must return True and raise no message.
        Dim f = Principal()
        Ui.Mensajes.Clear()
        Ui.Run(Sub()
                   Dim dir As New frmGraf_XY_Polar With {.MdiParent = f, .Text = " MMB03_A -  Sensor ADCP:  Dirección", .mvarMultiChart = True, .Tag = 0}
                   For nivel = 0 To 1
                       Assert.True(f.Graficar_Formato_Direccion(dir, "Nivel " & nivel, "", {Now}, {90.0 + nivel}, False, nivel))
                   Next
                   ' After two levels the chart must have 9 areas. Series "Nivel 1" must hold 360
                   ' points, although it was built from a single value.
                   Assert.Equal(9, dir.Chart1.ChartAreas.Count)
                   Assert.Equal(360, dir.Chart1.Series("Nivel 1").Points.Count)
                   dir.Close()
               End Sub)
        Assert.Empty(Ui.Mensajes)
    End Sub

    <Fact>
    Public Sub NadaMarcado_Aviso()
        ' Updating with nothing checked must give the warning and open no window.
        Dim f = Principal()
        Ui.Actualizar(f)
        Assert.Contains("No ha seleccionado nada para graficar.", Ui.Mensajes)
        Assert.Empty(Ui.Run(Function() f.MdiChildren))
    End Sub

    <Fact>
    Public Sub CargaParcial_CapaNuevaConTodoElRango_YOlasConservadas()
        Principal()
        Ui.Run(Sub()
                   ' Loads 80 hours of ADCP data as a full reload, with True as the last argument.
                   Dim i = EstacionMMB03(0).IndexOf(101), ini = Now.AddHours(-80), fin = Now
                   Actualizar_Datos_Sensor_EntreFechas_PorEstacion(101, CTE_SENSORES.ADCP, Nothing, ini, fin, True)
                   'Rango adelantado: una capa nueva, vacía, tras otra ya cargada recibe todo el rango como ella
                   EstacionMMB03(i).lstSensores(CTE_SENSORES.ADCP).Remove(7D)
                   EstacionMMB03(i).Actualizar_Capas()
                   Actualizar_Datos_Sensor_EntreFechas_PorEstacion(101, CTE_SENSORES.ADCP, Nothing, fin.AddHours(-48), fin, False)
                   Dim capas = EstacionMMB03(i).lstSensores(CTE_SENSORES.ADCP)
                   Assert.Equal(CType(capas(2.5D), NuevaCapa_ADCP).FechaHora, CType(capas(7D), NuevaCapa_ADCP).FechaHora)
                   'La capa única de olas conserva sus datos al actualizar las capas
                   Actualizar_Datos_Sensor_EntreFechas_PorEstacion(101, CTE_SENSORES.OLAS, Nothing, ini, fin, True)
                   ' After the single wave layer is reloaded, updating the layers must keep its 72
                   ' timestamps.
                   EstacionMMB03(i).Actualizar_Capas()
                   Assert.Equal(72, CType(EstacionMMB03(i).lstSensores(CTE_SENSORES.OLAS)(0D), NuevaCapa_OLAS).FechaHora.Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProfundidadesADCP_NingunaMarcada_ConsultaValida()
        Ui.BaseDatos()
        ' The generated fragment sits between WHERE and the station filter. For station 103, with
        ' no depth checked, it must still leave a valid query, so ObtenerTabla has to report
        ' success.
        Assert.True(Ui.Run(Function() ObtenerTabla("SELECT * FROM ADCP_datos WHERE " & Generar_Consulta_Profundidades_ADCP(103) & " idMMB03 = 103", Nothing, New DataTable)))
    End Sub

    <Fact>
    Public Sub HerramientasVentana_Tipo_Areas_Tabla_Puntos_Exportar()
        Dim f = Principal()
        Ui.Run(Sub()
                   ' With the 9-chart option on, the CTD temperature window is built as a
                   ' multichart with 9 areas.
                   f.chkCTD_9graficas.Checked = True
                   Ui.Marcar(f, "0_CTD_1.00_temp")
                   Ui.Marcar(f, "0_CTD_5.00_temp")
                   Ui.Marcar(f, "0_ADCP_2.50_vel")
               End Sub)
        Ui.Actualizar(f, True)
        Ui.Run(Sub()
                   'Menú de áreas de un CTD multigráfico: ampliar una y volver a "Todos"
                   Dim ctd = Ventana(Of frmGraf_XY_Polar)(f, " MMB03_A -  Sensor CTD:  Temperatura")
                   Assert.NotNull(ctd)
                   Assert.True(ctd.mvarMultiChart)
                   Assert.Equal(9, ctd.Chart1.ChartAreas.Count)
                   ' The area menu is popped up first, and only then are its entries read.
                   ctd.btnBigChart.Popup(ctd.PointToScreen(New Point(10, 10)))
                   Dim items = ctd.btnBigChart.SubItems.Cast(Of DevComponents.DotNetBar.BaseItem).ToList()
                   Dim area2 = items.First(Function(i) i.Text = ctd.Chart1.Series.Cast(Of Series).First(Function(s) s.ChartArea = "ChartArea2").Name)
                   Ui.Clic(area2)
                   Assert.Equal({"ChartArea2"}, ctd.Chart1.ChartAreas.Cast(Of ChartArea).Where(Function(a) a.Visible).Select(Function(a) a.Name).ToArray())
                   Assert.Equal(100.0F, ctd.Chart1.ChartAreas("ChartArea2").Position.Width)
                   Ui.Clic(items.First(Function(i) i.Text = "Todos"))
                   Assert.All(ctd.Chart1.ChartAreas.Cast(Of ChartArea), Sub(a) Assert.True(a.Visible))
                   Assert.Equal(32.0F, ctd.Chart1.ChartAreas("ChartArea2").Position.Width)
                   'Borrar la ventana deja sólo el área y la leyenda iniciales
                   Ui.Clic(ctd.btnBorrar)
                   Assert.Equal({"ChartArea1"}, ctd.Chart1.ChartAreas.Cast(Of ChartArea).Select(Function(a) a.Name).ToArray())
                   Assert.Equal({"Legend1"}, ctd.Chart1.Legends.Cast(Of Legend).Select(Function(l) l.Name).ToArray())

                   'Menú de tipo de gráfico
                   Dim vel = Ventana(Of frmGraf_XY_Polar)(f, " MMB03_A -  Sensor ADCP:  Velocidad")
                   ' The chart type picked in the menu must reach the window's series.
                   Ui.Clic(vel.btnChartType.SubItems.Cast(Of DevComponents.DotNetBar.BaseItem).First(Function(i) i.Text = "Column"))
                   Assert.Equal(SeriesChartType.Column, vel.Chart1.Series(0).ChartType)

                   'Tabla de datos: una columna por capa, una fila por fecha
                   Ui.Clic(vel.tabTabla)
                   vel.swVerTabla.Value = True
                   Assert.True(vel.dgvResultados.Visible)
                   ' The new-row placeholder is left out of the count, so exactly 72 data rows
                   ' must be shown.
                   Assert.Equal(72, vel.dgvResultados.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                   ' Turning the switch off hides the data grid and shows the results view again.
                   vel.swVerTabla.Value = False
                   Assert.False(vel.dgvResultados.Visible)
                   Assert.True(vel.advResultados.Visible)
                   Ui.Clic(vel.tabGraficas)

                   'Mostrar puntos
                   f.chkMostrarPtosGraficas.Checked = False
                   Assert.Equal(MarkerStyle.None, vel.Chart1.Series(0).MarkerStyle)
                   f.chkMostrarPtosGraficas.Checked = True
                   Assert.Equal(MarkerStyle.Circle, vel.Chart1.Series(0).MarkerStyle)
               End Sub)

        'Exportar a .csv y a .msm
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "mivatia_graficos")
        IO.Directory.CreateDirectory(dir)
        Dim vel2 = Ventana(Of frmGraf_XY_Polar)(f, " MMB03_A -  Sensor ADCP:  Velocidad")
        ' Each export must start with the window title. The .msm file must contain the block
        ' separator and no comma, while the .csv file must contain a comma and no separator,
        ' because each check compares in both directions.
        For Each ext In {".csv", ".msm"}
            Dim ruta = IO.Path.Combine(dir, "velocidad" & ext)
            ' Removes any earlier file so the text read is the one written by this export.
            IO.File.Delete(ruta)
            Exportar(vel2, ruta)
            Assert.Contains("Fichero guardado.", Ui.Mensajes)
            Dim texto = IO.File.ReadAllText(ruta)
            Assert.StartsWith(" MMB03_A -  Sensor ADCP:  Velocidad", texto)
            Assert.Equal(ext = ".msm", texto.Contains("[##BLOQUE##]"))
            Assert.Equal(ext = ".csv", texto.Contains(","))
        Next
    End Sub

    <Fact>
    Public Sub ImportarMsmExportado_MismaGrafica()
        Dim f = Principal()
        Ui.Run(Sub()
                   Ui.Marcar(f, "0_ADCP_2.50_vel")
                   Ui.Marcar(f, "0_ADCP_7.00_vel")
               End Sub)
        Ui.Actualizar(f)
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), "mivatia_importar.msm")
        IO.File.Delete(ruta)
        Dim origen = Ventana(Of frmGraf_XY_Polar)(f, " MMB03_A -  Sensor ADCP:  Velocidad")
        ' The speed window with two layers is exported to .msm; the same file is then imported
        ' below.
        Exportar(origen, ruta)
        Assert.True(IO.File.Exists(ruta))

        'Lo que hace btnAbrirFrmGraficoVacio con el fichero elegido en el diálogo
        Ui.Run(Sub()
                   Dim texto = IO.File.ReadAllText(ruta)
                   Assert.Contains("[##BLOQUE##]", texto)
                   ' The title starts as the suffix only. The imported window is later found under
                   ' the exported title followed by that suffix, so the import puts the title from
                   ' the file in front of it.
                   Dim nuevo As New frmGraf_XY_Polar With {.mvarTextoImportado = texto, .Text = "  (Importado 1)", .MdiParent = f, .mvarEstadoForm = TIPO_ESTADO.Importado, .Tag = -1}
                   Assert.True(nuevo.Importar_Fichero_TELSAREX_Graficos_vOLD(texto))
                   nuevo.Show()
               End Sub)
        Ui.Run(Sub()
                   Dim importado = Ventana(Of frmGraf_XY_Polar)(f, " MMB03_A -  Sensor ADCP:  Velocidad  (Importado 1)")
                   Assert.NotNull(importado)
                   Assert.True(importado.Visible)
                   ' Series names, Y values and X values of the imported chart must match the
                   ' source chart within the tolerance.
                   Assert.Equal(origen.Chart1.Series.Cast(Of Series).Select(Function(s) s.Name).ToArray(),
                                importado.Chart1.Series.Cast(Of Series).Select(Function(s) s.Name).ToArray())
                   For Each s As Series In origen.Chart1.Series
                       Assert.Equal(Valores(s), Valores(importado.Chart1.Series(s.Name)), New TolDouble)
                       Assert.Equal(s.Points.Cast(Of DataPoint).Select(Function(p) p.XValue).ToArray(),
                                    importado.Chart1.Series(s.Name).Points.Cast(Of DataPoint).Select(Function(p) p.XValue).ToArray(), New TolDouble)
                   Next
                   ' An imported window hides its export button.
                   Assert.False(importado.btnExportar.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportarMsmProfundidad_ConOtroSeparadorDecimal()
        Dim f = Principal()
        ' Picks the decimal separator that the current culture does not use: a culture that uses
        ' "," gets "." and any other gets ",".
        Dim otro = If(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = ",", ".", ",")
        Dim serie = String.Join(vbNewLine, {"Temperatura", "3", "Profundidad (m)", "2", "0", "15" & otro & "5" & vbTab & "14" & otro & "25", "1" & vbTab & "5"})
        ' The blocks are joined with the separator: title, station code, form type, a flag, the
        ' date text, a count, the series block, the grid text and an empty final block.
        Dim texto = String.Join("[##BLOQUE##]", {" MMB03_A -  Sensor CTD:  Temperatura - Profundidad.", "101", "frmGraf_Profundidad", "False", "Fecha fija", "2", serie, "Profundidad" & vbTab & "Temperatura" & vbTab & vbNewLine & "2" & vbTab & "14", ""})
        Ui.Run(Sub()
                   Dim nuevo As New frmGraf_Profundidad With {.mvarTextoImportado = texto, .Text = "  (Importado 1)", .MdiParent = f, .mvarEstadoForm = TIPO_ESTADO.Importado, .Tag = -1}
                   Assert.True(nuevo.Importar_Fichero_MSM_Graficos(texto))
                   nuevo.Show()
                   ' The values written with the other separator must still be read as 15.5 and
                   ' 14.25.
                   Assert.Equal({15.5, 14.25}, nuevo.Chart1.Series("Temperatura").Points.Select(Function(p) p.XValue).ToArray())
                   'La rejilla conserva la profundidad en su primera columna
                   Assert.Equal({"2", "14"}, {nuevo.dgvResultados("cTiempo", 0).Value, nuevo.dgvResultados("Temperatura", 0).Value})
               End Sub)
    End Sub

    <Fact>
    Public Sub Estadisticos_SinNulos_MaxMinMediaMediana()
        Dim f = Principal()
        Dim nulo = CTE_NULL
        Dim datos = {3.0, nulo, 1.0, 2.0, nulo, 4.0}
        ' From {3, null, 1, 2, null, 4} the nulls are dropped and the result comes back sorted as
        ' {1, 2, 3, 4}. The input array itself is left unchanged.
        Assert.Equal({1.0, 2.0, 3.0, 4.0}, CType(Llamar(f, "Eliminar_Datos_NULLs", datos), Double()))
        Assert.Equal({3.0, nulo, 1.0, 2.0, nulo, 4.0}, datos)
        Assert.Equal(4.0, Llamar(f, "Calcular_Operacion_SobreUnaSerie", datos, "max"))
        Assert.Equal(1.0, Llamar(f, "Calcular_Operacion_SobreUnaSerie", datos, "min"))
        ' The mean is 10 / 4 = 2.5, and the median of the four sorted values is (2 + 3) / 2 = 2.5.
        ' For {5, 1, 2} the median is the middle value after sorting, 2.
        Assert.Equal(2.5, Llamar(f, "Calcular_Operacion_SobreUnaSerie", datos, "med"))
        Assert.Equal(2.5, Llamar(f, "Calcular_Operacion_SobreUnaSerie", datos, "mediana"))
        Assert.Equal(2.0, Llamar(f, "MedianaSerie", New Double() {5, 1, 2}))
        'Sólo nulos: el resultado es nulo, sin aviso
        Ui.Mensajes.Clear()
        Assert.Null(Llamar(f, "Eliminar_Datos_NULLs", New Double() {nulo, nulo}))
        Assert.Equal(nulo, Llamar(f, "Calcular_Operacion_SobreUnaSerie", New Double() {nulo, nulo}, "max"))
        Assert.Empty(Ui.Mensajes)
    End Sub

    <Fact>
    Public Sub ActualizarTodo_RangoFechas_Y_DeterminarRecargarTodo()
        Dim f = Principal()
        Dim fecha = New Date(2026, 1, 10, 10, 15, 0)
        Ui.Run(Sub()
                   ' A slider at 0 and the switch off make the update use the two date pickers.
                   ' Ends 30 seconds apart still count as equal dates.
                   f.sldHoras.Value = 0
                   f.swOnOff.Value = False
                   f.dtiFechaIni.Value = fecha
                   f.dtiFechaFin.Value = fecha.AddSeconds(30)
                   GetType(Form1).GetMethod("Actualizar_TODO", PRIVADO).Invoke(f, {False})
                   Assert.Equal("Información:  Las fechas de inicio y fin son iguales.", f.lblInfo.Text)
                   f.dtiFechaFin.Value = fecha.AddHours(-1)
                   GetType(Form1).GetMethod("Actualizar_TODO", PRIVADO).Invoke(f, {False})
                   Assert.Equal("Información:  La Fecha inicial debe ser inferior a la Fecha final.", f.lblInfo.Text)
                   ' Neither rejected range must leave the update worker flagged as running.
                   Assert.False(CBool(GetType(Form1).GetField("mvarHiloActualizarEnEjecucion", PRIVADO).GetValue(f)))

                   'Recargar todo pedido se respeta; si no, se ahorra la recarga. El rango queda guardado siempre.
                   Dim ini = GetType(Form1).GetField("mvarFechaIniAnterior", PRIVADO), fin = GetType(Form1).GetField("mvarFechaFinAnterior", PRIVADO)
                   ' With reload requested the result is True. Without it, widening the stored
                   ' range on both sides (−2 h and +6 h against 0 and +5 h) returns False. The new
                   ' range is stored in both cases.
                   Assert.Equal(True, Llamar(f, "Determinar_RecargarTodo", fecha, fecha.AddHours(5), True))
                   Assert.Equal(fecha, ini.GetValue(f))
                   Assert.Equal(False, Llamar(f, "Determinar_RecargarTodo", fecha.AddHours(-2), fecha.AddHours(6), False))
                   Assert.Equal(fecha.AddHours(-2), ini.GetValue(f))
                   Assert.Equal(fecha.AddHours(6), fin.GetValue(f))
                   ' Puts the slider back to 72 hours for the tests that follow.
                   f.sldHoras.Value = 72
               End Sub)
    End Sub

    ''' <summary>
    ''' Compares doubles with an absolute tolerance of 0.000001. Every hash is 0, so matching always
    ''' falls through to Equals.
    ''' </summary>
    Private Class TolDouble
        Implements IEqualityComparer(Of Double)
        Public Overloads Function Equals(x As Double, y As Double) As Boolean Implements IEqualityComparer(Of Double).Equals
            Return Math.Abs(x - y) < 0.000001
        End Function
        Public Overloads Function GetHashCode(obj As Double) As Integer Implements IEqualityComparer(Of Double).GetHashCode
            Return 0
        End Function
    End Class

End Class
