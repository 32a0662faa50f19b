' Loads sensor time series for one station from MySQL and merges them into that station's
' in-memory per-depth series, keeping whatever part of each cached series still falls inside the
' requested dates. The update method first fetches every row whose row number lies between the
' limits from GetLimiteNumFilas, adding a depth clause for CTD and ADCP. It then filters that
' table once per series, by start date, end date and depth or idCTD, and appends the matching rows
' to the series arrays. Changes are collected in a copy of the station's sensor list, which
' replaces the original only after every series has been processed.
' Generar_Consulta_Profundidades_CTD builds the CTD depth clause from the station's latest
' configuration row.
Partial Module ModEstructura

    ''' <summary>
    ''' Refreshes the series of sensor CTE_SENSOR for station idMMB03 between FechaIni and FechaFin.
    ''' When RecargaCompleta is True, every series is rebuilt from scratch; otherwise cached data
    ''' inside the range is kept and only newer rows are appended. lstSensorIn is never read or
    ''' written here; the result ends up in EstacionMMB03(Target).lstSensores.
    ''' </summary>
    Public Sub Actualizar_Datos_Sensor_EntreFechas_PorEstacion(idMMB03 As Integer, CTE_SENSOR As CTE_SENSORES, ByRef lstSensorIn As SortedList, FechaIni As Date, FechaFin As Date, RecargaCompleta As Boolean)

        Try
            Dim strConsulta As String = ""
            Dim dtDatosOut As New DataTable
            Dim dtDatosAux As New DataTable
            Dim J As Integer
            ' The station's position is taken from IndexOf on the first station entry, and every
            ' later access to EstacionMMB03 goes through this index.
            Dim Target As Integer = EstacionMMB03(0).IndexOf(idMMB03)
            Dim FechaIniOriginal As Date = FechaIni
            Dim Limites() As Integer = {-1, -1}
            Dim Query As String

            ' If the station has no sensor list, or has no entry for this sensor type, there are
            ' no series to fill, so nothing is queried.
            If IsNothing(EstacionMMB03(Target).lstSensores) OrElse IsNothing(EstacionMMB03(Target).lstSensores.Item(CTE_SENSOR)) Then
                Exit Sub
            End If
            dtDatosAux.Rows.Clear()
            ' Limites holds the lowest and highest row numbers for the date range, and the SQL
            ' below uses them as an inclusive numfila window instead of filtering on dates.
            Limites = GetLimiteNumFilas(Target, CTE_SENSOR.ToString, FechaIni, FechaFin)

            'cargo todos los datos que nº fila este entre los dos valores pasados a la funcion
            If CTE_SENSOR = CTE_SENSORES.ADCP Then

                ' Query is either a clause ending in "AND ", which restricts rows to the
                ' configured depths, or an empty string, which leaves only the row-number window.
                Query = Generar_Consulta_Profundidades_ADCP(idMMB03)

                strConsulta = "SELECT * " +
                "FROM ADCP_datos " +
                "WHERE idMMB03 ='" & idMMB03 & "' " +
                "AND " & Query & " " & Limites(0) & " <= numfilaADCP And numfilaADCP <= " & Limites(1) & " ORDER BY datetimeADCP ASC"

            ElseIf CTE_SENSOR = CTE_SENSORES.CTD Then

                Query = Generar_Consulta_Profundidades_CTD(idMMB03)

                ' Sorting by idCTD first groups each CTD's rows together, with each group in time
                ' order.
                strConsulta = "SELECT * " +
                    "FROM CTD_datos " +
                    "WHERE idMMB03 ='" & idMMB03 & "' " +
                    "AND " & Query & " " & Limites(0) & " <= numfilaCTD And numfilaCTD <= " & Limites(1) & " ORDER BY idCTD, datetimeCTD"

            ElseIf CTE_SENSOR = CTE_SENSORES.OLAS Then

                strConsulta = "SELECT * " +
                "FROM OLAS_datos " +
                "WHERE idMMB03 ='" & idMMB03 & "' " +
                "AND " & Limites(0) & " <= numfilaOLAS And numfilaOLAS <= " & Limites(1) & " ORDER BY datetimeOLAS"

            ElseIf CTE_SENSOR = CTE_SENSORES.METEO Then

                strConsulta = "SELECT * " +
                "FROM METEO_datos " +
                "WHERE idMMB03 ='" & idMMB03 & "' " +
                "AND " & Limites(0) & " <= numfilaMETEO And numfilaMETEO <= " & Limites(1) & " ORDER BY datetimeMETEO"

            Else
                ' Only ADCP, CTD, OLAS and METEO have a table; any other sensor value, MMB03
                ' included, returns without changes.
                Exit Sub
            End If

            Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter
            ' If ObtenerTabla reports failure, the loop is skipped and the station's sensor list
            ' is not replaced.
            If (ObtenerTabla(strConsulta, da, dtDatosAux)) Then
                Dim Profundidad As Decimal = 0.0
                Dim lstSensorAux As New SortedList
                Dim Target_Item As Object
                ' Results are written into this copy and swapped in at the end, so the list being
                ' enumerated below is not modified while the loop runs.
                EstacionMMB03(Target).Copiar_lstSensores_To(lstSensorAux)
                ' Each entry is a DictionaryEntry whose Value is one series: one depth for ADCP,
                ' one idCTD/depth for CTD, or the single series for OLAS and METEO.
                For Each item In EstacionMMB03(Target).lstSensores.Item(CTE_SENSOR)
                    Target_Item = item


                    ' Profundidad becomes the key under which the updated series is stored back
                    ' into the copy.
                    Select Case CTE_SENSOR
                        Case CTE_SENSORES.ADCP
                            Dim aux As DictionaryEntry = Target_Item
                            Target_Item = CType(aux.Value, NuevaCapa_ADCP)
                            Profundidad = Target_Item.Profundidad


                        Case CTE_SENSORES.CTD
                            Dim aux As DictionaryEntry = Target_Item
                            Target_Item = CType(aux.Value, NuevaCapa_CTD)
                            Profundidad = Target_Item.Profundidad

                        Case CTE_SENSORES.OLAS

                            Dim aux As DictionaryEntry = Target_Item
                            Target_Item = CType(aux.Value, NuevaCapa_OLAS)
                            ' Waves and meteo have no depth, so their series is stored under key 0
                            ' (the string "0.00" converts to Decimal 0).
                            Profundidad = "0.00"

                        Case CTE_SENSORES.METEO
                            Dim aux As DictionaryEntry = Target_Item
                            Target_Item = CType(aux.Value, NuevaCapa_METEO)
                            Profundidad = "0.00"

                        Case CTE_SENSORES.MMB03

                    End Select

                    dtDatosOut.Rows.Clear()
                    ' Each series starts from the requested date; only its own cache moves it on.
                    FechaIniOriginal = FechaIni
                    ' A full reload empties the series, so it is refilled from FechaIni.
                    If RecargaCompleta Then
                        Target_Item.Inicializar()
                    Else
                        If Not (IsNothing(Target_Item.FechaHora)) Then
                            If Target_Item.fechahora.length = 0 Then
                                Target_Item.Inicializar()
                            Else
                                ' If the requested start is earlier than the first cached
                                ' timestamp, rows would have to go in front of the existing data,
                                ' so the cache is discarded and rebuilt instead.
                                If DateTime.Compare(FechaIni, Target_Item.FechaHora(0)) < 0 Then
                                    'El Datatable ya tiene datos anteriores, los borro
                                    Target_Item.Inicializar()

                                Else
                                    ' Cached samples outside the new range are dropped, and the
                                    ' part still inside the range is kept.
                                    Target_Item.EliminarAnteriores(FechaIni)
                                    Target_Item.EliminarPosteriores(FechaFin)
                                    If Not (IsNothing(Target_Item.fechahora)) Then
                                        If Target_Item.fechahora.length > 0 Then
                                            ' Loading resumes after the last cached sample. For
                                            ' example, if the last cached time is 10:00:00, only
                                            ' rows from 10:00:30 onward pass the filter below, so
                                            ' that sample is not appended twice.
                                            FechaIniOriginal = Target_Item.FechaHora(Target_Item.FechaHora.Length - 1).AddSeconds(30)
                                        End If

                                    End If

                                End If

                            End If

                        End If
                    End If

                    If CTE_SENSOR = CTE_SENSORES.ADCP Then
                        ' From the rows already fetched, this picks the ones for this series'
                        ' depth within the date window, in time order. Dates are inserted into the
                        ' filter text as strings.
                        dtDatosOut = FiltrarDataTable(dtDatosAux, "'" & FechaIniOriginal & "' <= datetimeADCP AND datetimeADCP <= '" & FechaFin & "' AND profundidadADCP = '" & Target_Item.Profundidad & "'", "datetimeADCP")
                    ElseIf CTE_SENSOR = CTE_SENSORES.CTD Then
                        ' CTD series are matched by idCTD rather than by depth.
                        dtDatosOut = FiltrarDataTable(dtDatosAux, "'" & FechaIniOriginal & "' <= datetimeCTD AND datetimeCTD <= '" & FechaFin & "' AND idCTD = '" & Target_Item.idCTD & "'", "idCTD, datetimeCTD")
                    ElseIf CTE_SENSOR = CTE_SENSORES.OLAS Then
                        'cargo todos los datos que fecha este entre los dos valores pasados a la funcion
                        dtDatosOut = FiltrarDataTable(dtDatosAux, "'" & FechaIniOriginal & "' <= datetimeOLAS AND datetimeOLAS <= '" & FechaFin & "'", "datetimeOLAS")
                    ElseIf CTE_SENSOR = CTE_SENSORES.METEO Then
                        'cargo todos los datos que fecha este entre los dos valores pasados a la funcion
                        dtDatosOut = FiltrarDataTable(dtDatosAux, "'" & FechaIniOriginal & "' <= datetimeMETEO AND datetimeMETEO <= '" & FechaFin & "'", "datetimeMETEO")
                    End If


                    If Not IsNothing(dtDatosOut) Then
                        ' Each filtered row is appended at the end of the series arrays, so cached
                        ' data stays first, followed by the new rows in the order FiltrarDataTable
                        ' returned them.
                        For k = 0 To dtDatosOut.Rows.Count - 1
                            'Redimensiono
                            If IsNothing(Target_Item.FechaHora) Then
                                J = 0
                            Else
                                J = Target_Item.FechaHora.Length
                            End If
                            ' Redimensionar is called with J before slot J is written, and
                            ' RevisarDatos receives the raw row before its values are copied.
                            Target_Item.Redimensionar(J)
                            Target_Item.RevisarDatos(dtDatosOut.Rows.Item(k))
                            If CTE_SENSOR = CTE_SENSORES.ADCP Then
                                If dtDatosOut.Rows.Item(k).Item("profundidadADCP") = Target_Item.Profundidad Then
                                    Target_Item.FechaHora(J) = (dtDatosOut.Rows.Item(k).Item("datetimeADCP"))
                                    Target_Item.Velocidad(J) = (dtDatosOut.Rows.Item(k).Item("velocidadADCP"))
                                    Target_Item.Direccion(J) = (dtDatosOut.Rows.Item(k).Item("direccionADCP"))

                                    ' This condition holds only when CTE_VERSION_ACTUAL_DATOS is
                                    ' 1, so the Z velocity, amplitude and correlation columns are
                                    ' read only for that data version.
                                    If Not CTE_VERSION_ACTUAL_DATOS = 2 AndAlso CTE_VERSION_ACTUAL_DATOS = 1 Then

                                        Target_Item.Velocidad_Z(J) = dtDatosOut.Rows.Item(k).Item("velocidadzADCP")
                                        Target_Item.Amplitud(J) = dtDatosOut.Rows.Item(k).Item("amplitudADCP")
                                        Target_Item.Amplitud_Beam1(J) = dtDatosOut.Rows.Item(k).Item("amplitudBeam1ADCP")
                                        Target_Item.Amplitud_Beam2(J) = dtDatosOut.Rows.Item(k).Item("amplitudBeam2ADCP")
                                        Target_Item.Amplitud_Beam3(J) = dtDatosOut.Rows.Item(k).Item("amplitudBeam3ADCP")
                                        Target_Item.Correlacion(J) = dtDatosOut.Rows.Item(k).Item("correlacionADCP")
                                        Target_Item.Correlacion_Beam1(J) = dtDatosOut.Rows.Item(k).Item("correlacionBeam1ADCP")
                                        Target_Item.Correlacion_Beam2(J) = dtDatosOut.Rows.Item(k).Item("correlacionBeam2ADCP")
                                        Target_Item.Correlacion_Beam3(J) = dtDatosOut.Rows.Item(k).Item("correlacionBeam3ADCP")

                                    End If
                                End If


                            ElseIf CTE_SENSOR = CTE_SENSORES.CTD Then
                                If dtDatosOut.Rows.Item(k).Item("idCTD") = Target_Item.idCTD Then
                                    Target_Item.FechaHora(J) = (dtDatosOut.Rows.Item(k).Item("datetimeCTD"))
                                    Target_Item.Temperatura(J) = (dtDatosOut.Rows.Item(k).Item("temperaturaCTD"))
                                    Target_Item.Conductividad(J) = (dtDatosOut.Rows.Item(k).Item("conductividadCTD"))
                                    Target_Item.Presion(J) = (dtDatosOut.Rows.Item(k).Item("presionCTD"))
                                    Target_Item.Oxigeno(J) = (dtDatosOut.Rows.Item(k).Item("oxigenoCTD"))
                                    Target_Item.Salinidad(J) = (dtDatosOut.Rows.Item(k).Item("salinidadCTD"))
                                    Target_Item.VelSonido(J) = (dtDatosOut.Rows.Item(k).Item("velocidadCTD"))
                                    ' A temperature of exactly -25 would make the divisor 1 + 0.02
                                    ' × (-50) = 0, so the specific conductivity is set to 0
                                    ' instead of dividing.
                                    If dtDatosOut.Rows.Item(k).Item("temperaturaCTD") = -25 Then
                                        Target_Item.ConductividadEsp(J) = 0
                                    Else
                                        ' Conductivity is normalised to 25 °C with a 2% per degree
                                        ' factor and rounded to 4 decimals. For example,
                                        ' conductivity 50 at 30 °C gives 50 / 1.1 = 45.4545.
                                        Target_Item.ConductividadEsp(J) = Math.Round((dtDatosOut.Rows.Item(k).Item("conductividadCTD")) / (1 + (0.02 * ((dtDatosOut.Rows.Item(k).Item("temperaturaCTD")) - 25))), 4)
                                    End If


                                End If
                            ElseIf CTE_SENSOR = CTE_SENSORES.OLAS Then
                                Target_Item.FechaHora(J) = (dtDatosOut.Rows.Item(k).Item("datetimeOLAS"))
                                Target_Item.NumOlas(J) = (dtDatosOut.Rows.Item(k).Item("numolasOLAS"))
                                Target_Item.AlturaSignificante(J) = (dtDatosOut.Rows.Item(k).Item("alturasignificanteOLAS"))
                                Target_Item.AlturaSignificante10(J) = (dtDatosOut.Rows.Item(k).Item("alturasignificante10OLAS"))
                                Target_Item.AlturaMedia(J) = (dtDatosOut.Rows.Item(k).Item("alturapromedioOLAS"))
                                Target_Item.AlturaMaxima(J) = (dtDatosOut.Rows.Item(k).Item("alturamaximaOLAS"))
                                Target_Item.PeriodoPico(J) = (dtDatosOut.Rows.Item(k).Item("periodopicoOLAS"))
                                Target_Item.Periodo3(J) = (dtDatosOut.Rows.Item(k).Item("periodo3OLAS"))
                                Target_Item.Periodo10(J) = (dtDatosOut.Rows.Item(k).Item("periodo10OLAS"))
                                Target_Item.PeriodoMed(J) = (dtDatosOut.Rows.Item(k).Item("periodopromedioOLAS"))
                                Target_Item.PeriodoMax(J) = (dtDatosOut.Rows.Item(k).Item("periodomaximoOLAS"))
                                Target_Item.DireccionMedia(J) = (dtDatosOut.Rows.Item(k).Item("direccionmediaOLAS"))
                                Target_Item.DispersionMedia(J) = (dtDatosOut.Rows.Item(k).Item("dispersionmediaOLAS"))

                            ElseIf CTE_SENSOR = CTE_SENSORES.METEO Then
                                Target_Item.FechaHora(J) = (dtDatosOut.Rows.Item(k).Item("datetimeMETEO"))
                                Target_Item.VelocidadVientoMedia(J) = (dtDatosOut.Rows.Item(k).Item("VelVientoMediaMETEO"))
                                Target_Item.DireccionViento(J) = (dtDatosOut.Rows.Item(k).Item("DireccionVientoMETEO"))
                                Target_Item.TemperaturaAire(J) = (dtDatosOut.Rows.Item(k).Item("TemperaturaAireMETEO"))
                                Target_Item.HumedadRelativa(J) = (dtDatosOut.Rows.Item(k).Item("HumedadRelativaMETEO"))
                                Target_Item.PresionAire(J) = (dtDatosOut.Rows.Item(k).Item("PresionAireMETEO"))

                                ' The METEO columns depend on the data version: version 2 reads
                                ' dew point, version 1 reads gust speed and direction, and any
                                ' other version reads neither.
                                If CTE_VERSION_ACTUAL_DATOS = 2 Then
                                    Target_Item.PuntoRocio(J) = dtDatosOut.Rows.Item(k).Item("PuntoRocioMETEO")
                                ElseIf CTE_VERSION_ACTUAL_DATOS = 1 Then

                                    Target_Item.RafagaViento(J) = (dtDatosOut.Rows.Item(k).Item("RafagaVientoMETEO"))
                                    Target_Item.DireccionRafagaViento(J) = (dtDatosOut.Rows.Item(k).Item("DireccionRafagaVientoMETEO"))
                                End If
                            End If

                        Next

                        ' The filled series replaces the entry with the same depth key in the
                        ' copy, and this happens only when FiltrarDataTable returned a table.
                        lstSensorAux(CTE_SENSOR).Item(Profundidad) = Target_Item
                    End If

                Next

                ' Swapping in the copy makes all series of this sensor visible at once; an
                ' exception before this line leaves the list object unreplaced.
                EstacionMMB03(Target).lstSensores = lstSensorAux

            End If

        Catch ex As Exception
            ' Any error, including a failed cast or a missing column, is only shown to the user;
            ' the method returns normally without rethrowing.
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try

    End Sub
    ''' <summary>
    ''' Returns a SQL fragment that limits profundidadCTD to the depths listed in the station's CTD
    ''' configuration, ending in "AND " so the caller can place it directly before its row-number
    ''' condition. It returns "" when there is no configuration or on error.
    ''' </summary>
    Public Function Generar_Consulta_Profundidades_CTD(idMMB03 As Integer) As String
        Dim ProfundidadesConfiguradas() As String
        Dim ProfundidadesConfig As String
        Dim strAux As String
        Dim strReturn As String

        ' The query reads profCTDs_info only from the configuration row with the highest
        ' numfilaCTD_info for this station, so older configurations are ignored.
        Try

            'Obtengo las profundidades establecidas en la configuración
            ProfundidadesConfig = ejecutar_consulta_string("SELECT profCTDs_info FROM CTD_config WHERE idMMB03 = '" & idMMB03 & "' " +
                                                         "AND numfilaCTD_info = (SELECT MAX(numfilaCTD_info) FROM CTD_config WHERE idMMB03 = '" & idMMB03 & "')")

            If Not ProfundidadesConfig = "" Then
                'Separo las profundidades, vienen separadas con ";"
                ProfundidadesConfiguradas = Split(ProfundidadesConfig, ";")

                'Cargamos la primera parte del string
                strAux = "("

                'Cargamos el resto de profundidades
                For J As Integer = 0 To ProfundidadesConfiguradas.Count - 1
                    ' Decimal commas become dots so that each depth is a valid SQL number literal.
                    strAux += " profundidadCTD = " + ProfundidadesConfiguradas(J).Replace(",", ".") + " OR"
                Next
                'Cerramos el grupo que nos permite nº de filas
                strAux += ") AND "

                'Quitamos el ultimo OR, que siempre queda mal
                strAux = strAux.Replace("OR)", ")")

                ' For example, the configuration "5,5;10" yields "( profundidadCTD = 5.5 OR
                ' profundidadCTD = 10 ) AND ".
                strReturn = strAux


            Else
                ' An empty configuration produces no depth clause, so every CTD depth within the
                ' row window is returned.
                strReturn = ""
            End If

        Catch ex As Exception
            ' On failure the message is shown and "" is returned, so the caller's query runs
            ' without a depth restriction.
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
            strReturn = ""
        End Try

        Return strReturn

    End Function
End Module
