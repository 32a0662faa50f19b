Imports MivaTia
Imports GMap.NET.WindowsForms

''' <summary>The buoy positions map (frmPosicionBoyas) over the test rows of stations MMB03_A and MMB03_B.</summary>
Public Class MapaTests

    ' Hourly rows of each station inside the range that Abrir sets: the newest hour and the five before it.
    Private Const POSICIONES_POR_ESTACION As Integer = 6

    ''' <summary>Both test stations added as the user adds them, the range set around the newest six hours,
    ''' no centres and the default provider; then btnPosicion opens the map as the user's click does.</summary>
    Private Shared Function Abrir(Optional centros As String = "") As frmPosicionBoyas
        Ui.BaseDatos()
        Return Ui.Run(Function()
                          Dim f = Ui.Formularios.Form1
                          If Not f.Visible Then f.Show()
                          For Each estacion In {"MMB03_A", "MMB03_B"}
                              Dim clave = If(estacion = "MMB03_A", "101", "102")
                              If IsNothing(EstacionMMB03) OrElse EstacionMMB03(0).IndexOf(CInt(clave)) < 0 Then
                                  Ui.AnadirEstacion(estacion, clave)
                              End If
                          Next
                          Dim t0 = UltimaHora()
                          f.sldHoras.Value = 0
                          f.dtiFechaIni.Value = t0.AddHours(-(POSICIONES_POR_ESTACION - 1)).AddMinutes(-30)
                          f.dtiFechaFin.Value = t0.AddMinutes(30)
                          Ui.Ajustes.ProveedorMapa = "Empty"
                          Ui.Ajustes.CentrosZonasEstaciones = centros
                          Ui.Mensajes.Clear()
                          Ui.Clic(f.btnPosicion)
                          Return f.MdiChildren.OfType(Of frmPosicionBoyas).Last
                      End Function)
    End Function

    Private Shared Function UltimaHora() As Date
        Dim dt As New DataTable
        Dim da As MySql.Data.MySqlClient.MySqlDataAdapter = Nothing
        Assert.True(ModComandosSQL.ObtenerTabla("SELECT MAX(datetimeMMB03) FROM MMB03_datos", da, dt))
        Return CDate(dt.Rows(0)(0))
    End Function

    Private Shared Function Marcadores(m As frmPosicionBoyas) As List(Of GMapMarker)
        Return m.MiMapa.Overlays.Distinct().SelectMany(Function(o) o.Markers).ToList()
    End Function

    Private Shared Function Lineas(m As frmPosicionBoyas) As Integer
        Return m.MiMapa.Overlays.Distinct().Sum(Function(o) o.Polygons.Count)
    End Function

    <Fact>
    Public Sub MarcadoresLineasYTabla_ConCambioDeProveedor()
        Dim m = Abrir()
        Ui.Run(Sub()
                   Dim marcas = Marcadores(m)
                   Assert.Equal(2 * POSICIONES_POR_ESTACION, marcas.Count)
                   For Each estacion In {"MMB03_A", "MMB03_B"}
                       Dim propias = marcas.Where(Function(k) k.ToolTipText.StartsWith(estacion & vbCrLf)).ToList()
                       Assert.Equal(POSICIONES_POR_ESTACION, propias.Count)
                       Assert.All(propias, Sub(k) Assert.Contains("Lat: 43º ", k.ToolTipText))
                   Next
                   ' One line between each two consecutive positions of a station.
                   Assert.Equal(2 * (POSICIONES_POR_ESTACION - 1), Lineas(m))
                   Assert.Equal(2 * POSICIONES_POR_ESTACION, m.dgvResultados.Rows.Count)
                   Dim nombres = m.dgvResultados.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Nombre").Value)).ToList()
                   Assert.Equal(POSICIONES_POR_ESTACION, nombres.Where(Function(n) n = "MMB03_A").Count)
                   Assert.Equal(POSICIONES_POR_ESTACION, nombres.Where(Function(n) n = "MMB03_B").Count)

                   ' The user picks a provider: the choice is kept, the markers stay.
                   m.cmbProveedoresMapas.SelectedItem = "Bing Map"
                   Assert.Equal("Bing Map", Ui.Ajustes.ProveedorMapa)
                   Assert.Same(GMap.NET.MapProviders.GMapProviders.BingMap, m.MiMapa.MapProvider)
                   Assert.Equal(2 * POSICIONES_POR_ESTACION, Marcadores(m).Count)

                   ' Reloading draws the same positions again, not twice.
                   Ui.Clic(m.btnRecargarValores)
                   Assert.Equal(2 * POSICIONES_POR_ESTACION, Marcadores(m).Count)
                   Assert.Equal("Bing Map", m.cmbProveedoresMapas.Text)
                   m.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportarEscribeLaTabla()
        Dim m = Abrir()
        Dim fichero = IO.Path.Combine(IO.Path.GetTempPath(), "mivatia_posiciones.csv")
        IO.File.Delete(fichero)
        Ui.Run(Sub()
                   ' Answers the save dialog as the user does: types the file name and presses Save.
                   Dim respuesta As New Timer With {.Interval = 200}
                   AddHandler respuesta.Tick, Sub()
                                                  For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.Modal AndAlso x.Controls.OfType(Of Button).Any(Function(b) b.Text = "Save")).ToList()
                                                      d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fichero
                                                      d.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                                                  Next
                                              End Sub
                   respuesta.Start()
                   Ui.Mensajes.Clear()
                   Ui.Clic(m.btnExportar)
                   respuesta.Stop()
               End Sub)
        Ui.Esperar(300)
        Assert.True(Ui.Mensajes.Contains("Fichero guardado."), String.Join(" | ", Ui.Mensajes))
        Dim lineas = IO.File.ReadAllLines(fichero).Where(Function(l) l <> "").ToList()
        ' Range line, header line, one line per position.
        Assert.Equal(2 + 2 * POSICIONES_POR_ESTACION, lineas.Count)
        Assert.StartsWith("FechaHora" & vbTab & "idMMB03" & vbTab & "Nombre" & vbTab & "Latitud", lineas(1))
        Assert.Equal(POSICIONES_POR_ESTACION, lineas.Where(Function(l) l.Contains(vbTab & "MMB03_B" & vbTab & "43º 28.")).Count)
        Ui.Run(Sub() m.Close())
    End Sub

    <Fact>
    Public Sub ConvertirPosiciones_GradosYMinutos_Hemisferios_TextoMalo()
        Dim m = Abrir()
        Ui.Run(Sub()
                   Dim lat, lon As Double
                   m.ConvertirPosiciones("43º 30.5` N", "8º 20.1` O", lat, lon)
                   Assert.Equal(43.508333, lat, 6)
                   Assert.Equal(-8.335, lon, 6)
                   m.ConvertirPosiciones("12º 45.0` S", "3º 6.0` E", lat, lon)
                   Assert.Equal(-12.75, lat, 6)
                   Assert.Equal(3.1, lon, 6)
                   ' Text that is not a position: a message, and the outputs keep what they held.
                   Ui.Mensajes.Clear()
                   m.ConvertirPosiciones("sin posición", "", lat, lon)
                   Assert.Equal(-12.75, lat, 6)
                   Assert.Equal(3.1, lon, 6)
                   Assert.Single(Ui.Mensajes)
                   m.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Borneo_DistanciaAlCentro_YRangoSinPosiciones()
        ' Centre of MMB03_A at its newest position but 0.01' further east: about 13 m away.
        Dim m = Abrir("MMB03_A##43º 30.500` N##8º 20.100` O##1")
        Ui.Run(Sub()
                   Assert.DoesNotContain("No se ha establecido el origen de borneo de las balizas.", Ui.Mensajes)
                   ' The centre is marked too, without a tool-tip.
                   Assert.Equal(2 * POSICIONES_POR_ESTACION + 1, Marcadores(m).Count)
                   Assert.Single(Marcadores(m), Function(k) k.ToolTipText = "")
                   Dim fila = m.dgvResultados.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Nombre").Value) = "MMB03_A")
                   Assert.Equal("8º 20.110` O", CStr(fila.Cells("Longitud").Value))
                   Assert.InRange(CDbl(fila.Cells("Distancia (m.)").Value), 12.0, 15.0)
                   Assert.True(m.dgvResultados.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells("Nombre").Value) = "MMB03_B").All(Function(r) CDbl(r.Cells("Distancia (m.)").Value) = 0))

                   ' A range without positions: reloading empties the map and the table.
                   Ui.Formularios.Form1.dtiFechaIni.Value = UltimaHora().AddDays(1)
                   Ui.Formularios.Form1.dtiFechaFin.Value = UltimaHora().AddDays(2)
                   Ui.Clic(m.btnRecargarValores)
                   Assert.Equal(0, Marcadores(m).Count)
                   Assert.Equal(0, Lineas(m))
                   Assert.Equal(0, m.dgvResultados.Rows.Count)
                   m.Close()
               End Sub)
    End Sub

End Class
