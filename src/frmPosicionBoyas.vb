' Loads timestamped positions for each MMB03 station from MySQL over a time window, shows them in
' a grid with each station's distance from a configured zone centre, and plots each station's
' track on a GMap.NET control. Recargar_Datos_Boyas drives the work: it parses the zone centres
' from settings, queries and annotates the rows, then for each station calls ConvertirPosiciones
' to turn degree-minute text into signed decimal degrees, Add_PuntoAlMapa for markers and
' GraficarLineaUnion for the segments between consecutive points. The Markers and polyOverlay
' fields are shared by these calls and are emptied at the start of every reload. lstColores must
' be filled by CargarListaColores before the first reload, which the Load handler does in that
' order. The export button writes the grid's content to a tab-separated file, and the provider
' combo picks the map tiles and saves the choice to settings.
Imports System.Math
Imports System.IO
Imports System.Text
Imports GMap.NET
Imports GMap.NET.Internals
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips

Public Class frmPosicionBoyas
    ''' <summary>
    ''' Track colours, indexed by the station's position in EstacionMMB03; only the first ten
    ''' stations get one of these, later ones are drawn white.
    ''' </summary>
    Private lstColores As New List(Of Color)
    ''' <summary>
    ''' Holds every point marker; cleared at the start of each reload and attached to the map only
    ''' once.
    ''' </summary>
    Dim Markers As New GMapOverlay("markers") ' creamos el marco para donde pondremos las marcas donde ubicamos las estaciones
    ''' <summary>
    ''' Holds the track segments; attached to the map on the first segment drawn and cleared on each
    ''' reload.
    ''' </summary>
    Dim polyOverlay As New GMapOverlay("polygons") ' Para graficar las zonas poligonales
    ' Each My.Resources access makes a new bitmap, so every marker shares these three.
    Private Shared ReadOnly IconoPosicion As Bitmap = My.Resources.Pos01t2, IconoBoya As Bitmap = My.Resources.boya_24, IconoPuntero As Bitmap = My.Resources.Pointer
    ''' <summary>
    ''' State for the custom maximize handling in the SizeChanged handler; mvarSizeNormal keeps the
    ''' normal width in X and height in Y.
    ''' </summary>
    Public mvarEstaMaximizadoRealmente As Boolean = False
    Public mvarActualizando As Boolean = False
    Public mvarSizeNormal As New Point(840, 520)
    Public mvarPosNormal As New Point(10, 10)

    ''' <summary>
    ''' Colours are loaded before the first reload because the drawing loop indexes lstColores by
    ''' station.
    ''' </summary>
    Private Sub frmPosicionBoyas_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            CargarListaColores()
            Recargar_Datos_Boyas()
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid and the map from scratch: clears both overlays, works out the time window,
    ''' reads the zone centres, queries positions, adds names and distances to each row, then draws
    ''' each station's track oldest to newest, ending on a marker for its zone centre.
    ''' </summary>
    Private Sub Recargar_Datos_Boyas()
        Try
            Dim NickName As String = ""
            Dim LatitudOut As Double = 0.0
            Dim LongitudOut As Double = 0.0
            Dim LatitudOut2 As Double = 0.0
            Dim LongitudOut2 As Double = 0.0
            Dim ColorLinea As Color = Color.White

            ' Failures while clearing are ignored so a reload still proceeds.
            Try
                Markers.Clear()
                polyOverlay.Clear()
            Catch ex As Exception
            End Try

            ' Tiles are fetched from the server and also kept in the local cache.
            GMaps.Instance.Mode = AccessMode.ServerAndCache
            MiMapa.DragButton = System.Windows.Forms.MouseButtons.Left
            MiMapa.ShowCenter = False
            MiMapa.AutoScroll = True
            MiMapa.MaxZoom = 50
            MiMapa.MinZoom = 0
            MiMapa.Zoom = 7
            ' The check keeps repeated reloads from adding the same overlay again.
            If Not MiMapa.Overlays.Contains(Markers) Then MiMapa.Overlays.Add(Markers)

            cmbProveedoresMapas.Text = My.Settings.ProveedorMapa

            ' Seconds are forced to 0 here and to 59 for the end so both picked minutes are fully
            ' included, e.g. 10:15 to 12:30 queries 10:15:00 through 12:30:59.
            Dim dtiTimeIni = New DateTime(Form1.dtiFechaIni.Value.Year, Form1.dtiFechaIni.Value.Month, Form1.dtiFechaIni.Value.Day, Form1.dtiFechaIni.Value.Hour, Form1.dtiFechaIni.Value.Minute, 0)
            Dim dtiTimeFin = New DateTime(Form1.dtiFechaFin.Value.Year, Form1.dtiFechaFin.Value.Month, Form1.dtiFechaFin.Value.Day, Form1.dtiFechaFin.Value.Hour, Form1.dtiFechaFin.Value.Minute, 59)

            ' A positive slider value overrides the pickers with the last N hours up to the
            ' current minute; with 3 and a current time of 14:20, the window is 11:20:59 to
            ' 14:20:59.
            If Form1.sldHoras.Value > 0 Then
                dtiTimeFin = New DateTime(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, 59)
                dtiTimeIni = dtiTimeFin.AddHours(-1 * Form1.sldHoras.Value) 'Extrae las últimas X horas disponibles.
            End If

            'Establece lista de centros de las zonas, para usar de referencia en el borneo
            Dim CentrosZonasEstaciones As String = My.Settings.CentrosZonasEstaciones
            ' Each entry is separated by "@@" and split below on "##" into name, latitude,
            ' longitude and zone number; the name is the key later matched against the station
            ' alias.
            Dim lstCentroZonas() As String = Split(CentrosZonasEstaciones, "@@")

            Dim lstCentroLatitudes As New SortedList(Of String, Double)
            Dim lstCentroLongitudes As New SortedList(Of String, Double)
            Dim lstNumeroZonas As New SortedList(Of String, Integer)
            ' An empty setting only warns; Split then yields a single empty entry, which the loop
            ' skips, so no distances or centre markers appear.
            If CentrosZonasEstaciones = "" Then
                MsgBoxOni("No se ha establecido el origen de borneo de las balizas.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
            End If
            For i = 0 To lstCentroZonas.Count - 1
                If lstCentroZonas(i) <> "" Then
                    Dim ArrayCentros() As String = Split(lstCentroZonas(i), "##")
                    ConvertirPosiciones(ArrayCentros(1), ArrayCentros(2), LatitudOut, LongitudOut)

                    ' SortedList.Add throws on a repeated name, which ends the whole reload
                    ' through the outer handler and its message.
                    lstCentroLatitudes.Add(ArrayCentros(0), LatitudOut)
                    lstCentroLongitudes.Add(ArrayCentros(0), LongitudOut)

                    lstNumeroZonas.Add(ArrayCentros(0), ArrayCentros(3))
                End If
            Next


            Dim latitudes() As Double
            Dim longitudes() As Double
            ReDim Preserve latitudes(3)
            ReDim Preserve longitudes(3)

            'MOSTRAMOS LAS POSICIONES INSTANTANEAS
            Dim SQL As String
            Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter
            Dim dt As New DataTable

            ' The literal Nombre and Distancia columns only reserve writable columns in the
            ' result, filled per row below; ordering by station and newest first is what the grid
            ' shows.
            SQL = "SELECT datetimeMMB03 AS FechaHora, idMMB03, 'xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx' AS Nombre ,latitudMMB03 AS Latitud ,longitudMMB03 AS Longitud, Vbateria AS Batería ,V1 ,V2 ,V3, 0 AS 'Distancia (m.)' " &
                  "FROM MMB03_datos " &
                  "WHERE latitudMMB03 IS NOT NULL " &
                  "AND '" & Format(dtiTimeIni, formato_fechahora_sql) & "' <= datetimeMMB03 AND datetimeMMB03 <= '" & Format(dtiTimeFin, formato_fechahora_sql) & "' " &
                  "ORDER BY idMMB03, datetimeMMB03 DESC"

            ' ObtenerTabla reports success; when it fails, the grid and map stay as they were
            ' after the clearing above.
            If ObtenerTabla(SQL, da, dt) Then
                ' Clearing the source first makes the grid rebuild its columns on every
                ' reload, and leaves it empty when the range has no positions.
                dgvResultados.DataSource = Nothing
                If dt.Rows.Count > 0 Then
                    For i = 0 To dt.Rows.Count - 1
                        ' Each row has its own handler, so a row whose lookup, conversion or
                        ' distance fails keeps the placeholder name or a zero distance, and the
                        ' loop moves on.
                        Try
                            dt.Rows(i)("Nombre") = EstacionMMB03(CObj(EstacionMMB03(0)).IndexOf(dt.Rows(i)("idMMB03"))).MMB03_Alias

                            'Borneo de posiciones y añadir columns distancia.
                            ConvertirPosiciones(dt.Rows(i)("Latitud"), dt.Rows(i)("Longitud"), LatitudOut, LongitudOut)

                            ' Distance is filled only for rows whose alias has a configured
                            ' centre; the others keep 0.
                            If lstCentroLatitudes.ContainsKey(dt.Rows(i)("Nombre")) And lstCentroLongitudes.ContainsKey(dt.Rows(i)("Nombre")) Then
                                ' Example: a position one arc-minute north of its centre gives a
                                ' latitude difference of 1/60 degree, about 0.000291 rad, times
                                ' 6371000 m, so roughly 1853 m.
                                dt.Rows(i)("Distancia (m.)") = distanciaMetros(LatitudOut, LongitudOut, lstCentroLatitudes(dt.Rows(i)("Nombre")), lstCentroLongitudes(dt.Rows(i)("Nombre")))
                            End If


                        Catch ex As Exception

                        End Try
                    Next

                    dgvResultados.DataSource = dt
                    dgvResultados.Visible = True
                    dgvResultados.AutoResizeColumns()
                    ' Column 1 is idMMB03, kept in the table for the per-station filter but hidden
                    ' in the grid.
                    dgvResultados.Columns(1).Visible = False

                    'Volvemos a recorrer para graficar sólo las posiciones que aparezcan. No habrá saltos. Solo posiciones en horas disponibles.
                    For w As Integer = 0 To EstacionMMB03.Length - 1

                        Dim dtFiltrado As New DataTable
                        ' Re-sorting ascending turns the newest-first query order into a
                        ' chronological track, so the last row is the latest position.
                        dtFiltrado = FiltrarDataTable(dt, "idMMB03 = " & EstacionMMB03(w).MMB03_ID, "FechaHora ASC")

                        'GRAFICAR RESULTADOS
                        For e As Integer = 0 To dtFiltrado.Rows.Count - 1
                            ConvertirPosiciones(dtFiltrado.Rows(e)("Latitud"), dtFiltrado.Rows(e)("Longitud"), LatitudOut, LongitudOut)
                            ' The map is centred on each station's latest point in turn, so the
                            ' final centre is that of the last station with any rows.
                            If e = dtFiltrado.Rows.Count - 1 Then
                                'Actualizamos la posicion del centro del mapa.
                                MiMapa.Position = New PointLatLng(LatitudOut, LongitudOut)
                            End If
                            ' Tooltip text for this point, with the alias, timestamp, latitude and
                            ' longitude on separate lines.
                            NickName = EstacionMMB03(w).MMB03_Alias & vbCrLf & CorreccionDecimal(dtFiltrado.Rows(e)("FechaHora") & vbCrLf & "Lat: " & dtFiltrado.Rows(e)("Latitud") & vbCrLf & "Lon: " & dtFiltrado.Rows(e)("Longitud"))

                            ' Older points get the position icon (type 1) and the latest gets the
                            ' station icon (type 2).
                            If e < dtFiltrado.Rows.Count - 1 Then

                                Add_PuntoAlMapa(LatitudOut, LongitudOut, NickName, 1)
                            Else
                                Add_PuntoAlMapa(LatitudOut, LongitudOut, NickName, 2)
                            End If

                            'Añadimos la linea de color que une los puntos
                            If e < dtFiltrado.Rows.Count - 1 Then
                                ConvertirPosiciones(dtFiltrado.Rows(e + 1)("Latitud"), dtFiltrado.Rows(e + 1)("Longitud"), LatitudOut2, LongitudOut2)
                                ColorLinea = If(w < 10, lstColores(w), Color.White)
                                GraficarLineaUnion(LatitudOut, LongitudOut, LatitudOut2, LongitudOut2, ColorLinea)
                            End If
                        Next

                        'Marcamos la zona de localización inicial.
                        If lstCentroLatitudes.ContainsKey(EstacionMMB03(w).MMB03_Alias) And lstCentroLongitudes.ContainsKey(EstacionMMB03(w).MMB03_Alias) Then
                            Add_PuntoAlMapa(lstCentroLatitudes(EstacionMMB03(w).MMB03_Alias), lstCentroLongitudes(EstacionMMB03(w).MMB03_Alias), "", 3)
                        End If
                    Next
                End If

            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Parses text such as degrees and decimal minutes with a hemisphere letter into signed decimal
    ''' degrees: any "S" in the latitude or "O" in the longitude makes it negative, the markers are
    ''' stripped, and the remaining text is split on spaces into degrees and minutes. Example:
    ''' degrees 43 and minutes 21.5 give 43 + 21.5/60 = 43.358333 after rounding to six decimals.
    ''' Any third field is ignored. On a parse error it shows a message and leaves the outputs not
    ''' yet assigned at their previous values, which callers reuse across rows.
    ''' </summary>
    Public Sub ConvertirPosiciones(ByVal LatitudIn As String, ByVal LongitudIn As String, ByRef LatitudOut As Double, ByRef LongitudOut As Double)
        Try
            Dim StrLatitudOutDMS As String = ""
            Dim LatitudOutDMS() As String = {} '//0 - Grados  ////1 - Minutos  //// 2 - Segundos
            Dim LongitudOutDMS() As String = {} '//0 - Grados  ////1 - Minutos  //// 2 - Segundos
            Dim Signo_Lat As Integer = 1
            Dim Signo_Lon As Integer = 1

            ' Only the letter decides the sign; "E" and "N" are stripped but leave it positive.
            If InStr(LatitudIn, "S") <> 0 Then
                Signo_Lat = -1
            End If

            If InStr(LongitudIn, "O") <> 0 Then
                Signo_Lon = -1
            End If

            StrLatitudOutDMS = CorreccionDecimal((LatitudIn.Replace("` N", "")).Replace("` S", "").Replace("º", ""))
            Dim StrLongitudOutDMS As String = CorreccionDecimal((LongitudIn.Replace("` O", "")).Replace("` E", "").Replace("º", ""))
            LatitudOutDMS = Split(StrLatitudOutDMS, " ")
            LongitudOutDMS = Split(StrLongitudOutDMS, " ")

            LatitudOut = Signo_Lat * Math.Round(CDbl(LatitudOutDMS(0)) + CDbl(LatitudOutDMS(1)) / 60, 6)
            LongitudOut = Signo_Lon * Math.Round(CDbl(LongitudOutDMS(0)) + CDbl(LongitudOutDMS(1)) / 60, 6)

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one marker to the shared Markers overlay; type 2 uses the station icon, type 3 the
    ''' pointer, and 0, 1 or any other value the position icon. Errors are ignored, so a failed
    ''' marker is simply absent.
    ''' </summary>
    Private Sub Add_PuntoAlMapa(ByVal Latitud As Decimal, ByVal Longitud As Decimal, ByVal texto As String, ByVal tipo_marker As Byte)
        Try
            Dim marker As GMapMarker = Nothing ' crea la etiqueta para ubicar la estacion en el mapa
            'ICONOS PARA MARCADORES
            Select Case tipo_marker
                Case 0
                    marker = New GMarkerGoogle(New PointLatLng(Latitud, Longitud), IconoPosicion) '// pon imagen al marcador
                Case 1
                    marker = New GMarkerGoogle(New PointLatLng(Latitud, Longitud), IconoPosicion) '// pon imagen al marcador
                Case 2
                    marker = New GMarkerGoogle(New PointLatLng(Latitud, Longitud), IconoBoya) '// pon imagen al marcador
                Case 3
                    marker = New GMarkerGoogle(New PointLatLng(Latitud, Longitud), IconoPuntero) '// pon imagen al marcador
                Case Else
                    marker = New GMarkerGoogle(New PointLatLng(Latitud, Longitud), IconoPosicion) '// pon imagen al marcador
            End Select

            marker.ToolTipText = texto

            Markers.Markers.Add(marker)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A two-point GMapPolygon renders as a single segment in the given colour, 2 pixels wide; the
    ''' fill uses alpha 50 of the same colour.
    ''' </summary>
    Private Sub GraficarLineaUnion(ByVal Lat1 As Double, ByVal Lon1 As Double, ByVal Lat2 As Double, ByVal Lon2 As Double, ByVal ColorIn As Color)
        Try
            Dim points As IList(Of PointLatLng) = New List(Of PointLatLng)
            points.Add(New PointLatLng(Lat1, Lon1))
            points.Add(New PointLatLng(Lat2, Lon2))

            Dim myPolygon As New GMapPolygon(points, "mypolygon")
            myPolygon.Fill = New SolidBrush(Color.FromArgb(50, ColorIn))
            myPolygon.Stroke = New Pen(ColorIn, 2)

            polyOverlay.Polygons.Add(myPolygon)
            ' The segment overlay is attached on the first segment drawn rather than at reload
            ' start.
            If Not MiMapa.Overlays.Contains(polyOverlay) Then MiMapa.Overlays.Add(polyOverlay)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Add_CirculoAlMapa(ByVal Latitud As Decimal, ByVal Longitud As Decimal, ByVal radio As Integer)
        Try
            Dim CircleOverlay As New GMapOverlay("circleTest")

            MiMapa.Position = New PointLatLng(Latitud, Longitud)
            Dim marker As New GMapMarkerCircle(MiMapa.Position)
            marker.Radius = radio
            marker.IsVisible = True
            MiMapa.Overlays.Add(CircleOverlay)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds one closed red outline from parallel latitude and longitude arrays and adds it in a
    ''' new overlay on each call; a Longitud shorter than Latitud raises an index error that is
    ''' ignored, so nothing is drawn.
    ''' </summary>
    Private Sub Add_PoligonAlMapa(ByVal Latitud As Double(), ByVal Longitud As Double())
        Try
            Dim PolygonOverlay As New GMapOverlay("polygons")
            Dim MyPoints As New List(Of PointLatLng)
            For i = 0 To Latitud.Length - 1
                MyPoints.Add(New PointLatLng(Latitud(i), Longitud(i)))
            Next
            Dim MyPolygon As New GMapPolygon(MyPoints, "Area")
            PolygonOverlay.Polygons.Add(MyPolygon)
            MiMapa.Overlays.Add(PolygonOverlay)
            MyPolygon.Fill = New SolidBrush(Color.FromArgb(50, Color.Red))
            MyPolygon.Stroke = New Pen(Color.Red, 1)

        Catch ex As Exception
        End Try
    End Sub

    Function toRad(ByVal degrees As Double)
        Return degrees * (PI / 180)
    End Function
    Function toDeg(ByVal radians As Double)
        Return radians * (180 / PI)
    End Function

    ''' <summary>
    ''' Draws a red octagon around a centre at distance dist in metres, using the great-circle
    ''' destination formula at bearings 0, 45 and so on up to 315, then marks the centre with the
    ''' type 0 icon. Returns 0 when drawing succeeds.
    ''' </summary>
    Private Function pivotRadius(ByVal LatitudDec As Double, ByVal LongitudDec As Double, ByVal dist As Double)
        Try

            Dim R As Integer = 6371 '//Radius of the earth in km
            ' Metres are turned into an angle in radians; 1000 m gives 1000 / 6371 / 1000, about
            ' 0.000157 rad.
            Dim d As Double = dist / R / 1000 ' //convert m to km and then determine radial distance
            Dim lath As Double = toRad(LatitudDec)
            Dim lonh As Double = toRad(LongitudDec)
            Dim brng As Integer
            Dim points As IList(Of PointLatLng) = New List(Of PointLatLng)
            Dim lat2 As Double
            Dim lon2 As Double

            For brng = 0 To 359 Step 45

                Dim bearing As Double = toRad(brng)  '//Radial bearing in rad

                lat2 = Asin(Sin(lath) * Cos(d) + Cos(lath) * Sin(d) * Cos(bearing))
                lon2 = lonh + Atan2(Sin(bearing) * Sin(d) * Cos(lath), Cos(d) - Sin(lath) * Sin(lat2)) / 1.6

                points.Add(New PointLatLng(toDeg(lat2), toDeg(lon2)))

                lat2 = 0
                lon2 = 0
            Next

            ' This local overlay shadows the field of the same name, so the octagon sits in its
            ' own overlay, which Recargar_Datos_Boyas does not clear.
            Dim polyOverlay As New GMapOverlay("polygons")
            Dim myPolygon As New GMapPolygon(points, "Area")
            polyOverlay.Polygons.Add(myPolygon)
            MiMapa.Overlays.Add(polyOverlay)

            myPolygon.Fill = New SolidBrush(Color.FromArgb(50, Color.Red))
            myPolygon.Stroke = New Pen(Color.Red, 1)

            'Dibujamos el marco circular
            Add_PuntoAlMapa(LatitudDec, LongitudDec, "Centro zona", 0)
            Return 0
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Replaces the system maximize with a manual one kept in the Normal state. The first maximize
    ''' saves the restore size, enlarges the form by its current offset less 20 px and moves it to
    ''' 0,0: at (100,50) with 840x520 it becomes 920x550. A second maximize while the flag is set
    ''' restores the saved size, and a normal resize in between records the new size and clears the
    ''' flag.
    ''' </summary>
    Private Sub frmPosicionBoyas_SizeChanged(sender As System.Object, e As System.EventArgs) Handles Me.SizeChanged
        Try
            ' The flag guards against re-entry, because changing Size or WindowState below raises
            ' this event again.
            If mvarActualizando Then Exit Sub
            mvarActualizando = True

            If Me.WindowState = FormWindowState.Maximized And mvarEstaMaximizadoRealmente = False Then
                mvarSizeNormal.X = RestoreBounds.Width
                mvarSizeNormal.Y = RestoreBounds.Height

                mvarEstaMaximizadoRealmente = True
                Me.Size = New Point(Me.Size.Width + Me.Location.X - 20, Me.Size.Height + Me.Location.Y - 20)
                Me.Location = New Point(0, 0)
                Me.WindowState = FormWindowState.Normal

            ElseIf Me.WindowState = FormWindowState.Maximized And mvarEstaMaximizadoRealmente = True Then
                Me.WindowState = FormWindowState.Normal
                Me.Size = mvarSizeNormal
                mvarEstaMaximizadoRealmente = False

            ElseIf Me.WindowState = FormWindowState.Normal Then
                mvarSizeNormal.X = Me.Width
                mvarSizeNormal.Y = Me.Height
                mvarEstaMaximizadoRealmente = False
            End If

            ' Both title-bar boxes are hidden while minimized and shown again otherwise.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.MaximizeBox = False
                Me.MinimizeBox = False
            Else
                Me.MaximizeBox = True
                Me.MinimizeBox = True
            End If

            mvarActualizando = False
        Catch ex As Exception
            mvarActualizando = False
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub btnRecargarValores_Click(sender As Object, e As EventArgs) Handles btnRecargarValores.Click
        Recargar_Datos_Boyas()
    End Sub

    ''' <summary>
    ''' Writes the grid as tab-separated text, even under a .csv filter. The first line holds the
    ''' picker start and end values in "G" format, which differ from the queried window when the
    ''' hours slider is above zero; then every column name, hidden idMMB03 included, and each row,
    ''' each line ending in a tab.
    ''' </summary>
    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        Try
            Dim saveFileDialog1 As New SaveFileDialog
            saveFileDialog1.Filter = "csv files (*.csv)|*.csv"
            saveFileDialog1.FilterIndex = 1
            saveFileDialog1.RestoreDirectory = True

            If saveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If saveFileDialog1.FileName <> "" Then
                    Form1.Cursor = Cursors.WaitCursor
                    Me.Cursor = Cursors.WaitCursor
                    Me.Refresh()
                    Me.Parent.Cursor = Cursors.WaitCursor
                    Me.Parent.Refresh()

                    'Resulta que si pones una coma dentro del valor de un campo, entonces ese valor se delimita por comillas y listo.
                    '--Con tabs sería mejor? pues tampoco, porque no pasa nada, aguanta la coma dentro de estos.

                    Dim exportTxt As String = ""
                    exportTxt = Format(Form1.dtiFechaIni.Value, "G") & vbTab & Format(Form1.dtiFechaFin.Value, "G") & vbTab & vbNewLine
                    'crear las cabeceras
                    For i = 0 To dgvResultados.Columns.Count - 1
                        exportTxt += dgvResultados.Columns(i).Name & vbTab
                    Next

                    exportTxt += vbNewLine

                    'construimos una linea y la vamos iterando a cada campo separado por el delimitador (tabulador en este caso) (array por columnas)
                    For i As Integer = 0 To dgvResultados.Rows.Count - 1
                        For j As Integer = 0 To dgvResultados.Columns.Count - 1
                            exportTxt += dgvResultados.Item(j, i).Value & vbTab
                        Next
                        exportTxt += vbNewLine
                    Next

                    If Not exportTxt = "" Then
                        ' Encoding.UTF8 here makes StreamWriter begin the file with a byte order
                        ' mark.
                        Using sw As New StreamWriter(saveFileDialog1.FileName, False, System.Text.Encoding.UTF8)
                            sw.WriteLine(exportTxt)
                            sw.Close()
                        End Using
                    End If

                    MsgBoxOni("Fichero guardado.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")

                    Me.Cursor = Cursors.Default
                    Me.Parent.Cursor = Cursors.Default
                    Me.Parent.Refresh()
                    Form1.Cursor = Cursors.Default
                End If
            End If

        Catch ex As Exception
            ' On error only this form's and Form1's cursors are reset.
            Me.Cursor = Cursors.Default
            Form1.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub


    ''' <summary>
    ''' Every change first shows the terms-of-service notice, then sets the zoom range and provider.
    ''' The start zoom is half the range span by integer division, e.g. (19 - 2) \ 2 = 8 for ArcGIS
    ''' World Topo.
    ''' </summary>
    Private Sub cmbProveedoresMapas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProveedoresMapas.SelectedIndexChanged
        Try
            MsgBoxOni("ADVERTENCIA: Este software puede acceder a algunos proveedores de mapas y puede incumplir sus condiciones de servicio en su país. Selecciona un proveedor que cumpla las condiciones de servicio de su país.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")
            Dim OpcionMapa As String = cmbProveedoresMapas.Text

            ' The case labels are matched exactly against the combo text; "Vacío" and any
            ' unmatched text use the empty provider and keep the current zoom limits.
            Select Case OpcionMapa
                Case "Vacío"
                    MiMapa.MapProvider = GMapProviders.EmptyProvider

                Case "ArcGIS World Topo"
                    MiMapa.MaxZoom = 19
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.ArcGIS_World_Topo_Map

                Case "ArcGIS World Terrain"
                    MiMapa.MaxZoom = 9
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.ArcGIS_World_Terrain_Base_Map

                Case "ArcGIS World Shaded"
                    MiMapa.MaxZoom = 20
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.ArcGIS_World_Shaded_Relief_Map

                Case "Google Maps"
                    MiMapa.MaxZoom = 25
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.GoogleMap

                Case "Bing Hybrid"
                    MiMapa.MaxZoom = 23
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.BingHybridMap

                Case "Bing Satellite"
                    MiMapa.MaxZoom = 23
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.BingSatelliteMap

                Case "Bing Map"
                    MiMapa.MaxZoom = 25
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.BingMap

                Case "Google Satellite"
                    MiMapa.MaxZoom = 23
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.GoogleSatelliteMap

                Case "Google Hybrid"
                    MiMapa.MaxZoom = 23
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.GoogleHybridMap

                Case "Gooogle Terrain"
                    MiMapa.MaxZoom = 25
                    MiMapa.MinZoom = 2
                    MiMapa.Zoom = (MiMapa.MaxZoom - MiMapa.MinZoom) \ 2
                    MiMapa.MapProvider = GMapProviders.GoogleTerrainMap

                Case Else
                    MiMapa.MapProvider = GMapProviders.EmptyProvider
            End Select

            ' The saved name is what Recargar_Datos_Boyas writes back into the combo on the next
            ' reload.
            My.Settings.ProveedorMapa = cmbProveedoresMapas.Text
            My.Settings.Save()
            MiMapa.Refresh()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Form1.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Called once from Load; a second call would append the same ten colours again.
    ''' </summary>
    Private Sub CargarListaColores()
        Try
            lstColores.Add(Color.Green)
            lstColores.Add(Color.Yellow)
            lstColores.Add(Color.Red)
            lstColores.Add(Color.Cyan)
            lstColores.Add(Color.Orange)
            lstColores.Add(Color.GreenYellow)
            lstColores.Add(Color.LightGray)
            lstColores.Add(Color.Lavender)
            lstColores.Add(Color.Salmon)
            lstColores.Add(Color.HotPink)
        Catch ex As Exception

        End Try
    End Sub

    ' Convierte a metros
    Private Function distanciaMetros(ByVal Lat1 As Double, ByVal Long1 As Double, ByVal Lat2 As Double, ByVal Long2 As Double) As Double
        Try
            Dim DeltaLong As Double = (deg2rad(Long2) - deg2rad(Long1)) * Cos((deg2rad(Lat2) + deg2rad(Lat1)) / 2)
            Dim DeltaLat As Double = (deg2rad(Lat2) - deg2rad(Lat1))
            Dim dd As Double = Sqrt(DeltaLong * DeltaLong + DeltaLat * DeltaLat)
            Return dd * (6371 * 1000)
        Catch ex As Exception

        End Try
    End Function

    Private Function rad2deg(ByVal radians As Double) As Double
        Return radians * 180 / Math.PI
    End Function

    Private Function deg2rad(ByVal degrees As Double) As Double
        Return degrees * Math.PI / 180
    End Function
End Class
