' Builds the lookup structures the rest of the program reads for a station: per-sensor channel
' tables, which sensor tables hold rows for a station, and the depth layers each sensor has data
' at. Channel tables come from fixed definitions, partly chosen by CTE_VERSION_ACTUAL_DATOS.
' Sensor presence and depth layers come from MySQL queries run through ObtenerTabla. Caller-owned
' SortedLists passed ByRef are created when Nothing and otherwise changed in place. The layer sync
' also updates the station's ExisteSensor flag in the shared EstacionMMB03 array. Errors are
' caught, reported through MsgBoxOni and not rethrown.
Partial Module ModEstructura
    Public CTE_NULL As Double = 9999999999.99
    ''' <summary>
    ''' Shared station array: element 0's IndexOf maps a station id to its array position, and each
    ''' element carries the ExisteSensor flags that the layer sync below resets and sets.
    ''' </summary>
    Public EstacionMMB03() As NuevaEstacion_MMB03


#Region "Actualizar Listas"

    ''' <summary>
    ''' Ensures the sensor-keyed list has a channel table for CTE_SENSOR, creating the outer list
    ''' when the caller passes Nothing. An existing entry is left as is, so each sensor's channels
    ''' are built only once. Each channel maps to {short code, display label, data column name}.
    ''' </summary>
    Private Sub Actualizar_Lista_Canales(ByVal CTE_SENSOR As CTE_SENSORES, ByRef lstCanalesIn As SortedList)
        Try
            Dim lstListaCanales As New SortedList
            'se actualiza la lista de canales con los parámetros entrantes
            If Not IsNothing(lstCanalesIn) Then
                ' Both names now refer to the same SortedList, so the additions below change the
                ' caller's list directly.
                lstListaCanales = lstCanalesIn
            End If
            'Se busca el Sensor para actualizar su lista
            'Si no existe, se genera


            If IsNothing(lstListaCanales.Item(CTE_SENSOR)) Then
                If CTE_SENSOR = CTE_SENSORES.ADCP Then
                    Dim ADCP_Canales As New SortedList

                    ' NameOf ties the third element to the ADCP_datos member name, so renaming
                    ' that member updates the string at compile time.
                    ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_VELOCIDAD, {"vel", "Velocidad", NameOf(ADCP_datos.velocidadADCP)})
                    ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_DIRECCION, {"dir", "Dirección", NameOf(ADCP_datos.direccionADCP)})

                    ' Only data version 1 gets the extra vertical-velocity, amplitude and
                    ' correlation channels. Version 2 and any other version keep just velocity and
                    ' direction.
                    If Not CTE_VERSION_ACTUAL_DATOS = 2 Then
                        If CTE_VERSION_ACTUAL_DATOS = 1 Then
                            ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_VELOCIDAD_Z, {"velZ", "Velocidad Vertical", NameOf(ADCP_datos.velocidadzADCP)})
                            ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_AMPLITUD, {"amp", "Amplitud", NameOf(ADCP_datos.amplitudADCP)})
                            ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_CORRELACION, {"cor", "Correlación", NameOf(ADCP_datos.correlacionADCP)})
                            ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_AMPL_BEAM1, {"amp_b1", "Amplitud Beam 1", NameOf(ADCP_datos.amplitudBeam1ADCP)})
                            ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_AMPL_BEAM2, {"amp_b2", "Amplitud Beam 2", NameOf(ADCP_datos.amplitudBeam2ADCP)})
                            ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_AMPL_BEAM3, {"amp_b3", "Amplitud Beam 3", NameOf(ADCP_datos.amplitudBeam3ADCP)})
                            ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_CORR_BEAM1, {"cor_b1", "Correlación Beam 1", NameOf(ADCP_datos.correlacionBeam1ADCP)})
                            ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_CORR_BEAM2, {"cor_b2", "Correlación Beam 2", NameOf(ADCP_datos.correlacionBeam2ADCP)})
                            ADCP_Canales.Add(CTE_CANALES_ADCP.CANAL_CORR_BEAM3, {"cor_b3", "Correlación Beam 3", NameOf(ADCP_datos.correlacionBeam3ADCP)})
                        End If
                    End If

                    lstListaCanales.Add(CTE_SENSOR, ADCP_Canales)
                ElseIf CTE_SENSOR = CTE_SENSORES.CTD Then
                    Dim CTD_Canales As New SortedList

                    CTD_Canales.Add(CTE_CANALES_CTD.CANAL_TEMPERATURA, {"temp", "Temperatura", NameOf(CTD_datos.temperaturaCTD)})
                    CTD_Canales.Add(CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD, {"cond", "Conductividad", NameOf(CTD_datos.conductividadCTD)})
                    CTD_Canales.Add(CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD_ESP, {"condesp", "Conductividad Específica (Calculada)", "xxxxxxx"})
                    CTD_Canales.Add(CTE_CANALES_CTD.CANAL_PRESION, {"pres", "Presión", NameOf(CTD_datos.presionCTD)})
                    CTD_Canales.Add(CTE_CANALES_CTD.CANAL_OXIGENO, {"oxi", "Oxígeno disuelto", NameOf(CTD_datos.oxigenoCTD)})
                    CTD_Canales.Add(CTE_CANALES_CTD.CANAL_SALINIDAD, {"sal", "Salinidad", NameOf(CTD_datos.salinidadCTD)})
                    CTD_Canales.Add(CTE_CANALES_CTD.CANAL_VELOCIDAD_SONIDO, {"vel", "Velocidad del sonido", NameOf(CTD_datos.velocidadCTD)})

                    lstListaCanales.Add(CTE_SENSOR, CTD_Canales)
                ElseIf CTE_SENSOR = CTE_SENSORES.OLAS Then

                    Dim OLEAJE_Canales As New SortedList
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_NUM_OLAS, {"nolas", "Nº olas", NameOf(OLAS_datos.numolasOLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_ALTURA_SIGNIF, {"alt3", "Altura significante (1/3)", NameOf(OLAS_datos.alturasignificanteOLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_ALTURA_SIGNIF_10, {"alt10", "Altura significante (1/10)", NameOf(OLAS_datos.alturasignificante10OLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_ALTURA_MEDIA, {"alt_med", "Altura media", NameOf(OLAS_datos.alturapromedioOLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_ALTURA_MAXIMA, {"alt_max", "Altura máxima", NameOf(OLAS_datos.alturamaximaOLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_PERIODO_PICO, {"periodo_pico", "Periodo pico", NameOf(OLAS_datos.periodopicoOLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_PERIODO_3, {"periodo_3", "Periodo (1/3)", NameOf(OLAS_datos.periodo3OLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_PERIODO_10, {"periodo_10", "Periodo (1/10)", NameOf(OLAS_datos.periodo10OLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_PERIODO_MED, {"periodo_med", "Periodo medio", NameOf(OLAS_datos.periodopromedioOLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_PERIODO_MAX, {"periodo_max", "Periodo máximo", NameOf(OLAS_datos.periodomaximoOLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_DIR_MEDIA, {"dirmed", "Dirección media", NameOf(OLAS_datos.direccionmediaOLAS)})
                    OLEAJE_Canales.Add(CTE_CANALES_OLEAJE.CANAL_DISPERSION_MEDIA, {"dismed", "Dispersión media", NameOf(OLAS_datos.dispersionmediaOLAS)})

                    lstListaCanales.Add(CTE_SENSOR, OLEAJE_Canales)
                ElseIf CTE_SENSOR = CTE_SENSORES.METEO Then
                    Dim METEO_Canales As New SortedList
                    METEO_Canales.Add(CTE_CANALES_METEO.CANAL_VELOCIDAD_VIENTO_MEDIA, {"velvimed", "Velocidad Media del viento", NameOf(METEO_datos.VelVientoMediaMETEO)})
                    METEO_Canales.Add(CTE_CANALES_METEO.CANAL_DIRECCION_VIENTO, {"dirviento", "Dirección del viento", NameOf(METEO_datos.DireccionVientoMETEO)})
                    METEO_Canales.Add(CTE_CANALES_METEO.CANAL_TEMPERATURA_AIRE, {"tempaire", "Temperatura del aire", NameOf(METEO_datos.TemperaturaAireMETEO)})
                    METEO_Canales.Add(CTE_CANALES_METEO.CANAL_HUMEDAD_RELATIVA, {"humrel", "Humedad relativa", NameOf(METEO_datos.HumedadRelativaMETEO)})
                    METEO_Canales.Add(CTE_CANALES_METEO.CANAL_PRESION_AIRE, {"presaire", "Presión del aire", NameOf(METEO_datos.PresionAireMETEO)})

                    ' Version 2 adds dew point and version 1 adds gust speed and direction. Any
                    ' other version gets only the five base channels.
                    If CTE_VERSION_ACTUAL_DATOS = 2 Then
                        METEO_Canales.Add(CTE_CANALES_METEO.CANAL_PUNTO_ROCIO, {"ptorocio", "Punto de rocío", NameOf(METEO_datos.PuntoRocioMETEO)})
                    ElseIf CTE_VERSION_ACTUAL_DATOS = 1 Then
                        METEO_Canales.Add(CTE_CANALES_METEO.CANAL_RAFAGA_VIENTO, {"rafviento", "Ráfaga de viento", NameOf(METEO_datos.RafagaVientoMETEO)})
                        METEO_Canales.Add(CTE_CANALES_METEO.CANAL_DIRECCION_RAFAGA_VIENTO, {"dirrafviento", "Dirección de ráfaga de viento", NameOf(METEO_datos.DireccionRafagaVientoMETEO)})
                    End If

                    lstListaCanales.Add(CTE_SENSOR, METEO_Canales)
                End If
            End If
            ' Hands the list back through ByRef, which matters when the caller passed Nothing,
            ' since the new list exists only here.
            lstCanalesIn = lstListaCanales
        Catch ex As Exception
            ' If an error occurs before the assignment above, a caller that passed Nothing still
            ' gets Nothing back.
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

#End Region

#Region "Detectar Sensores"
    ''' <summary>
    ''' Returns one flag per CTE_SENSORES value, True when that sensor's table holds at least one
    ''' row for the station. The array is indexed by the enum's numeric values, so they must run
    ''' from 0 to the member count minus one.
    ''' </summary>
    Private Function Obtener_Sensores_ConDatos(ByVal MMB03_ID As Integer) As Boolean()
        Dim Existe_Sensor() As Boolean
        ReDim Preserve Existe_Sensor(System.Enum.GetValues(GetType(CTE_SENSORES)).Length - 1)
        For i As Integer = 0 To Existe_Sensor.Length - 1
            Existe_Sensor(i) = False
        Next
        Try
            Dim LimSchema As String = " LIKE '%'"
            Try
                ' Takes the text after the first '=' in the first ';'-separated segment of RUTA as
                ' the schema name. For example, a RUTA starting "k=abc;" gives "= 'abc'". If that
                ' segment has no '=', the index fails and the filter falls back to matching every
                ' schema.
                LimSchema = "= '" & Split(Split(RUTA, ";")(0), "=")(1) & "'"
            Catch ex As Exception
                LimSchema = " LIKE '%'"
            End Try
            Dim dtTablas As New DataTable
            Dim dt As New DataTable

            ' In LIKE, '_' is a single-character wildcard, so any name ending in "datos" with at
            ' least one character before it matches. Names not handled in the Select Case below
            ' are ignored.
            Dim SQL As String = "SELECT DISTINCT * FROM INFORMATION_SCHEMA.tables WHERE TABLE_SCHEMA " & LimSchema & " AND TABLE_NAME LIKE '%_datos'"
            If ObtenerTabla(SQL, New MySql.Data.MySqlClient.MySqlDataAdapter, dtTablas) Then
                For i As Integer = 0 To dtTablas.Rows.Count - 1
                    ' Column 2 of INFORMATION_SCHEMA.TABLES is TABLE_NAME.
                    Dim Tabla As String = CType(dtTablas.Rows(i).ItemArray(2), String)
                    ' LIMIT 1 makes this an existence test: one row for the station is enough to
                    ' mark the sensor.
                    SQL = "SELECT * FROM " & Tabla & " WHERE idMMB03 = '" & MMB03_ID & "' LIMIT 1"
                    If ObtenerTabla(SQL, New MySql.Data.MySqlClient.MySqlDataAdapter, dt) Then
                        If dt.Rows.Count > 0 Then
                            ' Lower-casing both sides makes the match independent of how the
                            ' server reports table-name case.
                            Select Case LCase(Tabla)
                                Case LCase("MMB03_datos")
                                    Existe_Sensor(CTE_SENSORES.MMB03) = True

                                Case LCase("ADCP_datos")
                                    Existe_Sensor(CTE_SENSORES.ADCP) = True

                                Case LCase("CTD_datos")
                                    Existe_Sensor(CTE_SENSORES.CTD) = True

                                Case LCase("OLAS_datos")
                                    Existe_Sensor(CTE_SENSORES.OLAS) = True

                                Case LCase("METEO_datos")
                                    Existe_Sensor(CTE_SENSORES.METEO) = True

                            End Select
                        End If
                    End If
                Next
            End If
            Return Existe_Sensor
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Detección de sensores")
            ' The flags found before the error are still returned.
            Return Existe_Sensor
        End Try
    End Function
#End Region

#Region "Actualizar datos asociados a la estacion actual (MMB03_ID)"

    ''' <summary>
    ''' Synchronises the caller's sensor-keyed list with the depths that currently have data for one
    ''' sensor at one station. Each inner SortedList is keyed by depth (Altura) and holds one
    ''' NuevaCapa_* layer per depth. Returns False for an unsupported sensor or an exception, and
    ''' True otherwise.
    ''' </summary>
    Private Function Actualizar_Capas_Existentes_PorEstacion(ByVal MMB03_ID As Integer, ByVal CTE_SENSOR As CTE_SENSORES, ByRef lstSensorIn As SortedList) As Boolean
        Try
            Dim nuevaListaSensor As New SortedList
            ' The flag is cleared first and set again at the end only if the sensor still has a
            ' layer list, so a later early return or exception leaves it False.
            EstacionMMB03(EstacionMMB03(0).IndexOf(MMB03_ID)).ExisteSensor(CTE_SENSOR) = False


            Dim dt As DataTable = Nothing
            Dim SQL_PROFUNDIDADES As String = ""
            Dim WHERE_DATOS As String = ""
            If CTE_SENSOR = CTE_SENSORES.ADCP Then


                WHERE_DATOS = Generar_Consulta_Profundidades_ADCP(MMB03_ID)
                SQL_PROFUNDIDADES = "SELECT DISTINCT numceldaADCP , profundidadADCP AS Altura FROM ADCP_datos " &
                    "WHERE " & WHERE_DATOS & "idMMB03 = '" & MMB03_ID & "' "


                ' The fragment is treated as parenthesised conditions joined by " OR ". Stripping
                ' parentheses and "AND" and then splitting on " OR " yields one condition per
                ' element.
                Dim listprof() As String = Split(WHERE_DATOS.Replace("(", "").Replace(")", "").Replace("AND", ""), " OR ")
                ' The query is rebuilt as one LIMIT 1 subquery per condition, joined with UNION,
                ' so each condition contributes at most one depth row. A fragment like "(c=1) OR
                ' (c=2) AND " gives the pieces "c=1" and "c=2", and so two subqueries.
                SQL_PROFUNDIDADES = ""

                ' The loop stops at Count - 2 so the last condition is appended below without a
                ' trailing UNION.
                For x As Integer = 0 To listprof.Count - 2
                    SQL_PROFUNDIDADES += "(SELECT DISTINCT numceldaADCP, profundidadADCP As Altura FROM ADCP_datos WHERE (" & listprof(x) & ") And idMMB03 = '" & MMB03_ID & "' LIMIT 1) UNION "
                Next
                SQL_PROFUNDIDADES += "(SELECT DISTINCT numceldaADCP, profundidadADCP As Altura FROM ADCP_datos WHERE (" & listprof(listprof.Count - 1) & ") And idMMB03 = '" & MMB03_ID & "' LIMIT 1)"

            ElseIf CTE_SENSOR = CTE_SENSORES.CTD Then
                WHERE_DATOS = Generar_Consulta_Profundidades_CTD(MMB03_ID)
                SQL_PROFUNDIDADES = "SELECT DISTINCT idCTD AS ID, profundidadCTD AS Altura, numSerieCTD, MAX(numfilaCTD) FROM CTD_datos " &
                    "WHERE " & WHERE_DATOS & " idMMB03 = '" & MMB03_ID & "' " &
                    "GROUP BY idCTD ORDER BY idCTD"

                Dim listprof() As String = Split(WHERE_DATOS.Replace("(", "").Replace(")", "").Replace("AND", ""), " OR ")
                SQL_PROFUNDIDADES = ""
                For x As Integer = 0 To listprof.Count - 2
                    ' ORDER BY numfilaCTD DESC LIMIT 1 keeps, for each condition, the row with the
                    ' highest numfilaCTD along with its ID and serial number.
                    SQL_PROFUNDIDADES += "(SELECT DISTINCT idCTD AS ID, profundidadCTD AS Altura, numSerieCTD FROM CTD_datos WHERE (" & listprof(x) & ") And idMMB03 = '" & MMB03_ID & "' ORDER BY numfilaCTD DESC LIMIT 1) UNION "
                Next
                SQL_PROFUNDIDADES += "(SELECT DISTINCT idCTD AS ID, profundidadCTD AS Altura, numSerieCTD FROM CTD_datos WHERE (" & listprof(listprof.Count - 1) & ") And idMMB03 = '" & MMB03_ID & "' ORDER BY numfilaCTD DESC LIMIT 1)"

            ElseIf CTE_SENSOR = CTE_SENSORES.OLAS Then
                'para las olas solo es necesario 1 nivel que es la propia MMB03
                SQL_PROFUNDIDADES = "Select DISTINCT 0.00 As Altura FROM OLAS_datos WHERE idMMB03 = '" & MMB03_ID & "'"
            ElseIf CTE_SENSOR = CTE_SENSORES.METEO Then
                'para meteo solo es necesario 1 nivel que es la propia MMB03
                SQL_PROFUNDIDADES = "Select DISTINCT 0.00 As Altura FROM METEO_datos WHERE idMMB03 = '" & MMB03_ID & "'"
            Else
                ' Any other sensor, such as MMB03, runs no query and leaves the flag False.
                Return False
            End If

            ' If the query fails, the caller's list is left unchanged and the flag is decided only
            ' by the final check.
            If ObtenerTabla(SQL_PROFUNDIDADES, New MySql.Data.MySqlClient.MySqlDataAdapter, dt) Then
                If dt.Rows.Count > 0 Then
                    'Se eliminan las capas de las variables seleccionadas que ya no tienen datos (existen en lstCapaSelect y no en dt)
                    If Not IsNothing(lstSensorIn) Then
                        If Not IsNothing(lstSensorIn.Item(CTE_SENSOR)) Then
                            ' Walks backwards so RemoveAt does not shift indices still to be
                            ' visited.
                            For indCapa As Object = lstSensorIn(CTE_SENSOR).Count - 1 To 0 Step -1
                                ' Keys are formatted with the current culture, so a decimal comma
                                ' is swapped for a point to keep the Select expression valid. For
                                ' example, key 12,5 becomes "Altura = 12.5", and the layer is
                                ' dropped if no row has that depth.
                                If dt.Select("Altura = " & lstSensorIn(CTE_SENSOR).Keys(indCapa).ToString.Replace(",", ".")).Count = 0 Then
                                    lstSensorIn(CTE_SENSOR).RemoveAt(indCapa)
                                End If
                            Next
                        End If
                    End If
                    'Se añaden las variables con datos en la estación seleccionada
                    If Not IsNothing(lstSensorIn) Then
                        If Not IsNothing(lstSensorIn.Item(CTE_SENSOR)) Then
                            ' Reuses the existing inner list, so the additions below go straight
                            ' into the caller's structure.
                            nuevaListaSensor = lstSensorIn(CTE_SENSOR)
                        End If
                    End If

                    For i As Integer = 0 To dt.Rows.Count - 1
                        ' A depth is added only when there is no outer list, no entry for this
                        ' sensor, or no layer yet at that depth.
                        If IsNothing(lstSensorIn) OrElse
                           (Not IsNothing(lstSensorIn) AndAlso (IsNothing(lstSensorIn.Item(CTE_SENSOR)) OrElse
                           (Not IsNothing(lstSensorIn.Item(CTE_SENSOR)) AndAlso Not lstSensorIn.Item(CTE_SENSOR).ContainsKey(dt.Rows(i).Item("Altura"))))) Then
                            If CTE_SENSOR = CTE_SENSORES.ADCP Then
                                Dim NewADCP As New NuevaCapa_ADCP
                                ' When the sensor had no entry, the check above cannot see depths
                                ' already added to the new list. The UNION can return one depth
                                ' with several cells, so IndexOfKey keeps the first and avoids a
                                ' duplicate-key error on Add.
                                If Not IsNothing(nuevaListaSensor) AndAlso nuevaListaSensor.IndexOfKey(dt.Rows(i).Item("Altura")) = -1 Then
                                    NewADCP.NumCelda = dt.Rows(i).Item("numceldaADCP")
                                    NewADCP.Profundidad = dt.Rows(i).Item("Altura")

                                    nuevaListaSensor.Add(dt.Rows(i).Item("Altura"), NewADCP)
                                End If
                            ElseIf CTE_SENSOR = CTE_SENSORES.CTD Then
                                Dim NewCTD As New NuevaCapa_CTD
                                NewCTD.idCTD = dt.Rows(i).Item("ID")
                                NewCTD.numSerie = dt.Rows(i).Item("numSerieCTD")
                                NewCTD.Profundidad = dt.Rows(i).Item("Altura")
                                ' A row is added only when its depth exceeds the previous row's.
                                ' Depths 5, 5, 10 add 5 and 10, while 10, 5 adds only 10. When i
                                ' is 0, AndAlso stops before Rows(i - 1) is read.
                                If i = 0 Or (i > 0 AndAlso dt.Rows(i).Item("Altura") > dt.Rows(i - 1).Item("Altura")) Then
                                    nuevaListaSensor.Add(dt.Rows(i).Item("Altura"), NewCTD)
                                End If
                            ElseIf CTE_SENSOR = CTE_SENSORES.OLAS Then
                                ' Wave data has a single level, keyed by Decimal 0.
                                nuevaListaSensor.Add(CDec("0.00"), New NuevaCapa_OLAS)
                            ElseIf CTE_SENSOR = CTE_SENSORES.METEO Then
                                nuevaListaSensor.Add(CDec("0.00"), New NuevaCapa_METEO)
                            End If
                        End If
                    Next

                    ' This attaches the new inner list only when the sensor had no entry. When it
                    ' had one, nuevaListaSensor already is that entry.
                    Dim nuevaListaSensor_general As New SortedList 'hay que tener en cuenta que puede existir ya la lista de la MMB03. Lo que hay que hacer entonces es aglutinar los datos nuevos
                    If Not IsNothing(lstSensorIn) Then
                        nuevaListaSensor_general = lstSensorIn
                    End If
                    If IsNothing(lstSensorIn) OrElse (Not IsNothing(lstSensorIn) AndAlso IsNothing(lstSensorIn.Item(CTE_SENSOR))) Then
                        ' A key can exist with a Nothing value, as left by the no-data branch
                        ' below. Such an entry is overwritten, because adding the key again would
                        ' throw.
                        If nuevaListaSensor_general.IndexOfKey(CTE_SENSOR) = -1 Then
                            nuevaListaSensor_general.Add(CTE_SENSOR, nuevaListaSensor)
                            ' Needed when the caller passed Nothing, so the new outer list reaches
                            ' the caller.
                            lstSensorIn = nuevaListaSensor_general
                        Else
                            lstSensorIn(CTE_SENSOR) = nuevaListaSensor
                        End If
                    End If
                Else
                    ' No depth rows came back, so every layer for this sensor is removed.
                    If Not IsNothing(lstSensorIn) Then
                        If Not IsNothing(lstSensorIn.Item(CTE_SENSOR)) Then
                            'Se eliminan las capas de las variables seleccionadas que ya no tienen datos
                            For indCapa As Object = lstSensorIn(CTE_SENSOR).Count - 1 To 0 Step -1
                                lstSensorIn(CTE_SENSOR).RemoveAt(indCapa)
                            Next
                            If lstSensorIn(CTE_SENSOR).count = 0 Then
                                ' The key is kept with a Nothing value. The final check then
                                ' leaves the flag False, and a later sync overwrites the entry
                                ' instead of adding it.
                                lstSensorIn(CTE_SENSOR) = Nothing
                            End If
                        End If

                    End If
                End If
            End If

            If Not IsNothing(lstSensorIn) Then
                If Not IsNothing(lstSensorIn.Item(CTE_SENSOR)) Then
                    ' Set whenever the sensor entry holds a list, whether it was kept, newly built
                    ' or left untouched after a failed query.
                    EstacionMMB03(EstacionMMB03(0).IndexOf(MMB03_ID)).ExisteSensor(CTE_SENSOR) = True
                End If
            End If

            ' Also returned when the depth query itself failed, since only exceptions and
            ' unsupported sensors return False.
            Return True
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try
    End Function

#End Region

End Module
