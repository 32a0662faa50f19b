' Refreshes the depth-profile charts shown for the CTD "Instantaneas" nodes of the station tree,
' one station at a time. For each station, the first checked child node triggers a MySQL lookup of
' the newest CTD timestamp. It then fetches one row per probe index around that time, and every
' child node of that station reuses the result. Each node name selects which column is charted
' against depth. Checked nodes add or refresh a series on a depth chart window, and unchecked
' nodes remove their series from an open window. The station's series list is updated alongside,
' and Devolver_Texto_Unidad_CTD supplies the axis unit text.
Imports MySql.Data.MySqlClient
Imports DevComponents.DotNetBar.Metro

Partial Public Class Form1
    Inherits MetroAppForm

    ''' <summary>
    ''' NombreNodo empty means refresh every node of every station; a node name limits the work to
    ''' that node and stops both loops once it has been handled.
    ''' </summary>
    Private Sub Actualizar_Graficos_Activos_Instantaneos(Optional NombreNodo As String = "")

        Try
            ' The match is case-sensitive (Binary), so only names containing exactly "Instantanea"
            ' get past this point.
            If NombreNodo <> "" AndAlso InStr(NombreNodo, "Instantanea", CompareMethod.Binary) = 0 Then Exit Sub

            Dim Fecha_Instantanea As Date
            Dim Fecha1, Fecha2 As Date
            Dim Tabla_Perfiles_OUT As DataTable = Nothing
            Dim dTitulo_Eje_Y As String = ""
            Dim ActualizadoNodo As Boolean = False
            Dim Grafica_Profundidad As frmGraf_Profundidad = Nothing
            Dim Series_Anteriores As New SortedList
            Dim ArrayProfundidades As Double() = New Double() {}
            Dim ArrayValores As Double() = New Double() {}

            ' Per station, the tree nodes, the data table and the arrays are rebuilt from scratch,
            ' so nothing read for one station leaks into the next.
            For Q As Integer = 0 To EstacionMMB03.Length - 1

                If Not IsNothing(EstacionMMB03(Q).lstSeries) Then
                    ' SortedList is a reference type, so this aliases the station's own list;
                    ' additions below land in lstSeries directly, and the assignment after the
                    ' node loop only matters when a new list was created here.
                    Series_Anteriores = EstacionMMB03(Q).lstSeries
                Else
                    Series_Anteriores = New SortedList
                End If

                Dim mTable_CTD_Datos_Instantaneas As New DataTable

                ' Clearing this makes the database lookup below run at most once per station, for
                ' the first checked node; later nodes reuse mTable_CTD_Datos_Instantaneas.
                Tabla_Perfiles_OUT = Nothing

                Fecha_Instantanea = Nothing

                ' Empty arrays (upper bound -1) are what gets charted if no data is found.
                ReDim ArrayProfundidades(-1)
                ReDim ArrayValores(-1)

                'Tree CTD
                Dim NodoInst As String = CStr(Q) + "_CTD_Instantaneas"
                ' The second argument makes Find search the whole tree, not only the top-level
                ' nodes; only the first match is used.
                Dim TreesNodeContainer_PerfilesCorrientes() As DevComponents.AdvTree.Node = advEstaciones.Nodes.Find(NodoInst, True)

                If TreesNodeContainer_PerfilesCorrientes.Length <> 0 Then

                    For Each NODO As Object In TreesNodeContainer_PerfilesCorrientes(0).Nodes

                            Dim Titulo_Ventana As String
                            Dim CabeceraSerie As String
                            Dim ExisteVentana As Boolean
                            Dim MiAdaptador As MySqlDataAdapter

                            'Buscamos la fecha mas a la derecha para pintar la instantanea.

                            If IsNothing(Tabla_Perfiles_OUT) AndAlso NODO.Checked Then
                                ' The newest CTD timestamp for the station that is not in the
                                ' future anchors the snapshot; the upper bound is built from Now
                                ' with formato_fechahora_sql.
                                Dim sqlFecha1 = "SELECT MAX(datetimeCTD) AS datetimeCTD FROM CTD_datos WHERE idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND datetimeCTD <= '" + Format(Now, formato_fechahora_sql) + "'"

                                MiAdaptador = New MySqlDataAdapter
                                ' A NULL MAX (no rows for the station) leaves Fecha_Instantanea at
                                ' its default value and the arrays empty, but Tabla_Perfiles_OUT
                                ' is no longer Nothing, so no other node of this station retries
                                ' the lookup.
                                If ObtenerTabla(sqlFecha1, MiAdaptador, Tabla_Perfiles_OUT) Then
                                    If Not IsNothing(Tabla_Perfiles_OUT) AndAlso Tabla_Perfiles_OUT.Rows.Count > 0 Then
                                        If Not IsDBNull(Tabla_Perfiles_OUT.Rows(0)("datetimeCTD")) Then

                                            Fecha_Instantanea = CDate(Tabla_Perfiles_OUT.Rows(0)("datetimeCTD"))
                                            ' The search window is ten minutes wide, centred on
                                            ' the snapshot time: for 12:00 it spans 11:55 to
                                            ' 12:05.
                                            Fecha1 = Fecha_Instantanea.AddMinutes(-5)
                                            Fecha2 = Fecha_Instantanea.AddMinutes(5)

                                            Dim i As Integer = 0

                                            ' At most 20 windows are tried, each 5 minutes earlier
                                            ' than the one before, until one returns rows.
                                            While i < 20

                                                ' Each UNION branch keeps only the latest row inside
                                                ' the window for one idCTD value, from 8 down to 0,
                                                ' so the result has at most nine rows.
                                                ' condespecificaCTD is created as a 0.0000
                                                ' placeholder column that gets filled in below.
                                                ' There is no outer ORDER BY, so row order is
                                                ' whatever the server returns.
                                                Dim sqlCTD_Datos_NO_TIME As String =
"(SELECT DISTINCT datetimeCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, 0.0000 AS condespecificaCTD " &
" FROM CTD_datos " &
"WHERE idCTD = 8 AND idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND @fecha1 <= datetimeCTD AND datetimeCTD <= @fecha2 ORDER BY datetimeCTD DESC LIMIT 1)" &
" UNION (SELECT DISTINCT datetimeCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, 0.0000 AS condespecificaCTD " &
" FROM CTD_datos " &
"WHERE idCTD = 7 AND idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND @fecha1 <= datetimeCTD AND datetimeCTD <= @fecha2 ORDER BY datetimeCTD DESC LIMIT 1)" &
" UNION (SELECT DISTINCT datetimeCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, 0.0000 AS condespecificaCTD " &
" FROM CTD_datos " &
"WHERE idCTD = 6 AND idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND @fecha1 <= datetimeCTD AND datetimeCTD <= @fecha2 ORDER BY datetimeCTD DESC LIMIT 1)" &
" UNION (SELECT DISTINCT datetimeCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, 0.0000 AS condespecificaCTD " &
" FROM CTD_datos " &
"WHERE idCTD = 5 AND idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND @fecha1 <= datetimeCTD AND datetimeCTD <= @fecha2 ORDER BY datetimeCTD DESC LIMIT 1)" &
" UNION (SELECT DISTINCT datetimeCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, 0.0000 AS condespecificaCTD " &
" FROM CTD_datos " &
"WHERE idCTD = 4 AND idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND @fecha1 <= datetimeCTD AND datetimeCTD <= @fecha2 ORDER BY datetimeCTD DESC LIMIT 1)" &
" UNION (SELECT DISTINCT datetimeCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, 0.0000 AS condespecificaCTD " &
" FROM CTD_datos " &
"WHERE idCTD = 3 AND idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND @fecha1 <= datetimeCTD AND datetimeCTD <= @fecha2 ORDER BY datetimeCTD DESC LIMIT 1)" &
" UNION (SELECT DISTINCT datetimeCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, 0.0000 AS condespecificaCTD " &
" FROM CTD_datos " &
"WHERE idCTD = 2 AND idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND @fecha1 <= datetimeCTD AND datetimeCTD <= @fecha2 ORDER BY datetimeCTD DESC LIMIT 1)" &
" UNION (SELECT DISTINCT datetimeCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, 0.0000 AS condespecificaCTD " &
" FROM CTD_datos " &
"WHERE idCTD = 1 AND idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND @fecha1 <= datetimeCTD AND datetimeCTD <= @fecha2 ORDER BY datetimeCTD DESC LIMIT 1)" &
" UNION (SELECT DISTINCT datetimeCTD, profundidadCTD, temperaturaCTD, conductividadCTD, presionCTD, oxigenoCTD, salinidadCTD, velocidadCTD, 0.0000 AS condespecificaCTD " &
" FROM CTD_datos " &
"WHERE idCTD = 0 AND idMMB03 = " + CStr(EstacionMMB03(Q).MMB03_ID) + " AND @fecha1 <= datetimeCTD AND datetimeCTD <= @fecha2 ORDER BY datetimeCTD DESC LIMIT 1) "

                                                MiAdaptador = New MySqlDataAdapter
                                                ' Fecha1 and Fecha2 are handed to the helper
                                                ' together with the query, which uses @fecha1 and
                                                ' @fecha2 as its window bounds.
                                                If ObtenerTabla_EntreFechas(sqlCTD_Datos_NO_TIME, MiAdaptador, mTable_CTD_Datos_Instantaneas, Fecha1, Fecha2) Then
                                                    If Not IsNothing(mTable_CTD_Datos_Instantaneas) Then
                                                        If mTable_CTD_Datos_Instantaneas.Rows.Count > 0 Then

                                                            'redefinimos el eje de profundidad
                                                            ReDim ArrayProfundidades(mTable_CTD_Datos_Instantaneas.Rows.Count - 1)

                                                            ' Depths and, later, values are filled by the same
                                                            ' row index YY, so each value stays paired with its
                                                            ' depth whatever the row order.
                                                            For YY As Integer = 0 To mTable_CTD_Datos_Instantaneas.Rows.Count - 1
                                                                ArrayProfundidades(YY) = CDbl(mTable_CTD_Datos_Instantaneas.Rows(YY)("profundidadCTD"))

                                                                ' At 25 degrees the divisor is 1; at -25 it would be
                                                                ' 1 + 0.02 * (-50) = 0, so that temperature is
                                                                ' skipped and the column keeps 0. Example:
                                                                ' conductivity 50 at 20 degrees gives 50 / 0.9 =
                                                                ' 55.5556.
                                                                If mTable_CTD_Datos_Instantaneas.Rows(YY)("temperaturaCTD") <> -25 Then
                                                                    mTable_CTD_Datos_Instantaneas.Rows(YY)("condespecificaCTD") = Math.Round((mTable_CTD_Datos_Instantaneas.Rows(YY)("conductividadCTD") / (1 + (0.02 * (mTable_CTD_Datos_Instantaneas.Rows(YY)("temperaturaCTD") - 25)))), 4)
                                                                End If

                                                            Next

                                                            ' The first window with data wins; its rows are the
                                                            ' snapshot for every node of this station.
                                                            Exit While

                                                        Else
                                                            ' This moves the centre back 5 minutes. From 12:00
                                                            ' the retries are centred at 11:55, 11:50 and so on,
                                                            ' and the 20th attempt is centred at 10:25. If all
                                                            ' attempts fail, Fecha_Instantanea ends at 10:20 and
                                                            ' the table stays empty.
                                                            Fecha_Instantanea = Fecha_Instantanea.AddMinutes(-5)

                                                            ' The new bounds are rebuilt from the shifted centre
                                                            ' after a round trip through the SQL date format
                                                            ' string.
                                                            Fecha1 = CDate(Format(Fecha_Instantanea.AddMinutes(-5), formato_fechahora_sql))
                                                            Fecha2 = CDate(Format(Fecha_Instantanea.AddMinutes(5), formato_fechahora_sql))

                                                        End If
                                                    End If

                                                End If

                                                i += 1

                                            End While

                                        End If

                                    End If

                                End If
                            End If

                            If IsNothing(ArrayProfundidades) Then
                                Exit Sub
                            End If

                            ' The value array has one slot per fetched row; with no rows it
                            ' becomes an empty array, matching ArrayProfundidades.
                            ReDim ArrayValores(mTable_CTD_Datos_Instantaneas.Rows.Count - 1)

                            Dim Variable As String
                            ' The variable key is the fourth "_"-separated token of the node name;
                            ' a name with fewer tokens throws and ends up in the Catch below.
                            Variable = Split(NODO.Name, "_", -1, CompareMethod.Binary)(3)

                            Dim VariableType_Orden_En_Options As Integer = 0

                            ' Keys are matched exactly, so "condesp" and "cond" pick different
                            ' columns. An unmatched key leaves the channel at 0 and every value at
                            ' 0.
                            Select Case Variable
                                Case "temp"
                                    VariableType_Orden_En_Options = CTE_CANALES_CTD.CANAL_TEMPERATURA

                                    For YY As Integer = 0 To mTable_CTD_Datos_Instantaneas.Rows.Count - 1
                                        ArrayValores(YY) = CDbl(mTable_CTD_Datos_Instantaneas.Rows(YY)("temperaturaCTD"))
                                    Next

                                Case "cond"
                                    VariableType_Orden_En_Options = CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD

                                    For YY As Integer = 0 To mTable_CTD_Datos_Instantaneas.Rows.Count - 1
                                        ArrayValores(YY) = CDbl(mTable_CTD_Datos_Instantaneas.Rows(YY)("conductividadCTD"))
                                    Next

                                Case "condesp"
                                    VariableType_Orden_En_Options = CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD_ESP

                                    For YY As Integer = 0 To mTable_CTD_Datos_Instantaneas.Rows.Count - 1
                                        ArrayValores(YY) = CDbl(mTable_CTD_Datos_Instantaneas.Rows(YY)("condespecificaCTD"))
                                    Next

                                Case "pres"
                                    VariableType_Orden_En_Options = CTE_CANALES_CTD.CANAL_PRESION

                                    For YY As Integer = 0 To mTable_CTD_Datos_Instantaneas.Rows.Count - 1
                                        ArrayValores(YY) = CDbl(mTable_CTD_Datos_Instantaneas.Rows(YY)("presionCTD"))
                                    Next

                                Case "oxi"

                                    VariableType_Orden_En_Options = CTE_CANALES_CTD.CANAL_OXIGENO

                                    For YY As Integer = 0 To mTable_CTD_Datos_Instantaneas.Rows.Count - 1
                                        ArrayValores(YY) = CDbl(mTable_CTD_Datos_Instantaneas.Rows(YY)("oxigenoCTD"))
                                    Next

                                Case "sal"
                                    VariableType_Orden_En_Options = CTE_CANALES_CTD.CANAL_SALINIDAD

                                    For YY As Integer = 0 To mTable_CTD_Datos_Instantaneas.Rows.Count - 1
                                        ArrayValores(YY) = CDbl(mTable_CTD_Datos_Instantaneas.Rows(YY)("salinidadCTD"))
                                    Next

                                Case "vel"
                                    VariableType_Orden_En_Options = CTE_CANALES_CTD.CANAL_VELOCIDAD_SONIDO

                                    For YY As Integer = 0 To mTable_CTD_Datos_Instantaneas.Rows.Count - 1
                                        ArrayValores(YY) = CDbl(mTable_CTD_Datos_Instantaneas.Rows(YY)("velocidadCTD"))
                                    Next

                            End Select

                            ' The window title is built from the grandparent node text, the parent
                            ' node text and the node text. Together with the series header, it
                            ' identifies the chart and series to update or remove.
                            Titulo_Ventana = TreesNodeContainer_PerfilesCorrientes(0).Parent.Parent.Text + " -  Sensor " + TreesNodeContainer_PerfilesCorrientes(0).Parent.Text.Trim() + ": " & NODO.Text & " - Profundidad."
                            CabeceraSerie = NODO.Text

                            ' This check happens before any window is created, so it tells whether
                            ' a chart was already open before this refresh.
                            ExisteVentana = Existe_Formulario(Titulo_Ventana, Nothing)

                            ' With no target name, every node is processed; with a target, only
                            ' the matching node is, and the rest are skipped.
                            If NombreNodo = "" Or NombreNodo = NODO.Name Then

                                If NombreNodo = NODO.Name Then
                                    ActualizadoNodo = True
                                End If

                                ' The unit is looked up by substring on the node name; see
                                ' Devolver_Texto_Unidad_CTD for how overlapping keys resolve.
                                dTitulo_Eje_Y = Devolver_Texto_Unidad_CTD(NODO.Name)

                                If NODO.checked = True Then
                                    ' This form-level flag records that at least one instantaneous
                                    ' chart was drawn during this call; it is never reset here.
                                    mvarAlgoActualizadoEn_GrafInstantaneas = True

                                    ' The chart is requested with the station index, title, chart
                                    ' type, station id, sensor and channel.
                                    Grafica_Profundidad = CType(Crear_Formulario(Q, Titulo_Ventana, TIPO_GRAFICO.Profundidad, CStr(EstacionMMB03(Q).MMB03_ID), CTE_SENSORES.CTD, VariableType_Orden_En_Options, -1D), frmGraf_Profundidad)

                                    If Not IsNothing(Grafica_Profundidad) AndAlso Mostrar_Datos_Serie_Instantanea(Grafica_Profundidad, TIPO_GRAFICO.Profundidad, CabeceraSerie, NODO.text & " (" & dTitulo_Eje_Y & ")", ArrayValores, ArrayProfundidades, Fecha_Instantanea, mTable_CTD_Datos_Instantaneas, Variable) Then

                                        ' The series is recorded once per node name, with the
                                        ' title, the header, -1 and the chart type, and only when
                                        ' the chart reports the data was shown.
                                        If Not Series_Anteriores.ContainsKey(NODO.Name) Then
                                            Series_Anteriores.Add(NODO.Name, New Object() {Titulo_Ventana, CabeceraSerie, -1, TIPO_GRAFICO.Profundidad})
                                        End If
                                    End If

                                Else
                                    'NO ACTUALIZAMOS NODO. ¿Existe el gráfico para quitar ahora la serie?

                                    If ExisteVentana Then

                                        '¿Esta la serie para quitar ahora la serie?
                                        Grafica_Profundidad = CType(Crear_Formulario(Q, Titulo_Ventana, TIPO_GRAFICO.Profundidad, "", -1, -1, -1D), frmGraf_Profundidad)

                                        ' Removal only happens if a series with this header exists
                                        ' on the chart, so unchecking a node whose series was
                                        ' never drawn leaves the chart untouched.
                                        If Grafica_Profundidad.Chart1.Series.IndexOf(CabeceraSerie) >= 0 Then
                                            Grafica_Profundidad.Chart1.Series.Remove(Grafica_Profundidad.Chart1.Series(CabeceraSerie))

                                            ' The series entry is also dropped from the station's
                                            ' list, keeping that list in step with what the chart
                                            ' shows.
                                            EstacionMMB03(Q).lstSeries.Remove(NODO.Name)
                                        End If
                                    End If
                                End If
                            End If

                        ' Once the requested node has been handled, the other children are not
                        ' visited.
                        If ActualizadoNodo Then
                            Exit For
                        End If

                    Next

                    ' The station's list is written back after its nodes, which matters when it
                    ' started as Nothing and a new list was built above.
                    EstacionMMB03(Q).lstSeries = Series_Anteriores

                    ' This second check also stops the station loop, so a targeted refresh touches
                    ' only one station.
                    If ActualizadoNodo Then
                        Exit For
                    End If

                End If

            Next

        Catch ex As Exception
            ' Any failure, including a missing station config or a bad node name, is shown to the
            ' user as a critical message and ends the whole refresh.
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the configured unit for the CTD channel named in the node. Units always come from
    ''' station 0's CTD config, whichever station the node belongs to.
    ''' </summary>
    Private Function Devolver_Texto_Unidad_CTD(NombreNodo As Object) As String

        Try
            Dim Sol As String = ""
            ' The checks run in order and the first substring hit wins; a "condesp" name contains
            ' "cond", so it gets the conductivity unit.
            If InStr(CStr(NombreNodo), "temp", CompareMethod.Binary) > 0 Then
                Sol = EstacionMMB03(0).lstConfig.Item(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_TEMPERATURA)
            ElseIf InStr(CStr(NombreNodo), "cond", CompareMethod.Binary) > 0 Then
                Sol = EstacionMMB03(0).lstConfig.Item(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD)
            ElseIf InStr(CStr(NombreNodo), "pres", CompareMethod.Binary) > 0 Then
                Sol = EstacionMMB03(0).lstConfig.Item(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_PRESION)
            ElseIf InStr(CStr(NombreNodo), "oxi", CompareMethod.Binary) > 0 Then
                Sol = EstacionMMB03(0).lstConfig.Item(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_OXIGENO)
            ElseIf InStr(CStr(NombreNodo), "sal", CompareMethod.Binary) > 0 Then
                Sol = EstacionMMB03(0).lstConfig.Item(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_SALINIDAD)
            ElseIf InStr(CStr(NombreNodo), "vel", CompareMethod.Binary) > 0 Then
                Sol = EstacionMMB03(0).lstConfig.Item(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_VELOCIDAD_SONIDO)
            End If
            ' A name matching none of the keys returns an empty string.
            Return Sol
        Catch ex As Exception
            ' Errors such as a missing CTD entry in the config also yield an empty unit rather
            ' than stopping the chart refresh.
            Return ""
        End Try
    End Function

End Class
