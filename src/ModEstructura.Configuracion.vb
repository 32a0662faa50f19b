' Loads, for one station id, the most recent configuration row of each sensor table (CTD, wave,
' meteo) from MySQL and copies the unit text of each channel into an array of strings indexed by
' the channel constants. Every Obtener_Info builds its SQL, hands it to ObtenerTabla with a fresh
' adapter and DataTable, and reads only the first returned row when the call reports success. Any
' exception is shown through MsgBoxOni and leaves the array as it was when the error struck.
' NuevaCapa_ADCP holds per-sample arrays for one ADCP cell and is reset through Inicializar before
' new data is added.
Imports MySql.Data.MySqlClient
Partial Module ModEstructura
    Partial Public Structure Configuracion_CTD
        ''' <summary>
        ''' Fills Unidades for the CTD channels from the newest CTD_config row of the given id.
        ''' Because this is a Structure, the fill only lasts if the method is called on the stored
        ''' variable itself, not on a copy.
        ''' </summary>
        Public Sub Obtener_Info(idMMB03 As Integer)
            Try
                ' The subquery picks the highest numfilaCTD_info for the id, so only the latest
                ' configuration row matches; with idMMB03 = 5 the text reads WHERE idMMB03 = '5'
                ' AND numfilaCTD_info = (SELECT MAX(...) ... WHERE idMMB03 = '5').
                Dim Consulta As String =
                    "SELECT * FROM CTD_config WHERE idMMB03 = '" & idMMB03 &
                    "' AND numfilaCTD_info = (SELECT MAX(numfilaCTD_info) FROM CTD_config WHERE idMMB03 = '" & idMMB03 & "')"
                Dim dt As New DataTable
                Dim adapter As New MySqlDataAdapter
                ' The array is touched only when ObtenerTabla returns True; on False, or when no
                ' row exists for the id, Unidades keeps whatever it held before.
                If ObtenerTabla(Consulta, adapter, dt) Then
                    If dt.Rows.Count > 0 Then
                        ' Upper bound 7 gives slots 0 to 7, enough for the channel indices listed
                        ' below; Preserve keeps values already present, and on a Nothing array it
                        ' simply creates a new one.
                        ReDim Preserve Unidades(7)
                        'Array de unidades
                        'Temp = 1
                        'Conduc = 2
                        'ConducEsp = 3
                        'Presion = 4
                        'Oxigeno = 5
                        'Salinidad = 6
                        'VelSonido = 7
                        'Los mismos valores de arriba que se usan dentro de la celda INFO de la matriz
                        Unidades(CTE_CANALES_CTD.CANAL_TEMPERATURA) = IIf(IsDBNull(dt(0)("Temp_Unidades")), "", dt(0)("Temp_Unidades"))
                        ' IIf evaluates both branches, which does no harm here since reading a
                        ' DBNull cell does not throw; the DBNull test stops a null column from
                        ' reaching the String conversion and stores empty text instead.
                        Unidades(CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD) = IIf(IsDBNull(dt(0)("Conduc_Unidades")), "", dt(0)("Conduc_Unidades"))
                        Unidades(CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD_ESP) = IIf(IsDBNull(dt(0)("ConducEsp_Unidades")), "", dt(0)("ConducEsp_Unidades"))
                        Unidades(CTE_CANALES_CTD.CANAL_PRESION) = IIf(IsDBNull(dt(0)("Presion_Unidades")), "", dt(0)("Presion_Unidades"))
                        Unidades(CTE_CANALES_CTD.CANAL_OXIGENO) = IIf(IsDBNull(dt(0)("Oxigeno_Unidades")), "", dt(0)("Oxigeno_Unidades"))
                        Unidades(CTE_CANALES_CTD.CANAL_SALINIDAD) = IIf(IsDBNull(dt(0)("Salinidad_Unidades")), "", dt(0)("Salinidad_Unidades"))
                        Unidades(CTE_CANALES_CTD.CANAL_VELOCIDAD_SONIDO) = IIf(IsDBNull(dt(0)("VelSonido_Unidades")), "", dt(0)("VelSonido_Unidades"))
                    End If
                End If
            Catch ex As Exception
                ' On any failure, including a missing column name, the message box appears and the
                ' remaining channels are left unfilled for this call.
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Obteniendo config CTD")
            End Try
        End Sub
    End Structure

    ''' <summary>
    ''' Same pattern as the CTD configuration, but for the wave table, where several channels share
    ''' one unit column.
    ''' </summary>
    Public Structure Configuracion_OLEAJE
        ''' <summary>
        ''' One unit string per wave channel, indexed by CTE_CANALES_OLEAJE values; it stays Nothing
        ''' until a successful Obtener_Info.
        ''' </summary>
        Dim Unidades As String()
        Public Sub Obtener_Info(idMMB03 As Integer)
            Try
                ' Latest row chosen by MAX(numfilaOLAS) for the id, exactly as in the CTD query.
                Dim Consulta As String =
                    "SELECT * FROM OLAS_config WHERE idMMB03 = '" & idMMB03 &
                    "' AND numfilaOLAS = (SELECT MAX(numfilaOLAS) FROM OLAS_config WHERE idMMB03 = '" & idMMB03 & "')"
                Dim dt As New DataTable
                Dim adapter As New MySqlDataAdapter

                If ObtenerTabla(Consulta, adapter, dt) Then
                    If dt.Rows.Count > 0 Then
                        ' Upper bound 12 gives 13 slots, covering every wave channel index
                        ' assigned below.
                        ReDim Preserve Unidades(12)
                        ' All four height channels take their unit from the single Altura_Unidades
                        ' column, so changing that column changes all four.
                        Unidades(CTE_CANALES_OLEAJE.CANAL_ALTURA_MAXIMA) = IIf(IsDBNull(dt(0)("Altura_Unidades")), "", dt(0)("Altura_Unidades"))
                        Unidades(CTE_CANALES_OLEAJE.CANAL_ALTURA_MEDIA) = IIf(IsDBNull(dt(0)("Altura_Unidades")), "", dt(0)("Altura_Unidades"))
                        Unidades(CTE_CANALES_OLEAJE.CANAL_ALTURA_SIGNIF) = IIf(IsDBNull(dt(0)("Altura_Unidades")), "", dt(0)("Altura_Unidades"))
                        Unidades(CTE_CANALES_OLEAJE.CANAL_ALTURA_SIGNIF_10) = IIf(IsDBNull(dt(0)("Altura_Unidades")), "", dt(0)("Altura_Unidades"))
                        ' Mean direction and mean spread share Direccion_Unidades.
                        Unidades(CTE_CANALES_OLEAJE.CANAL_DIR_MEDIA) = IIf(IsDBNull(dt(0)("Direccion_Unidades")), "", dt(0)("Direccion_Unidades"))
                        Unidades(CTE_CANALES_OLEAJE.CANAL_DISPERSION_MEDIA) = IIf(IsDBNull(dt(0)("Direccion_Unidades")), "", dt(0)("Direccion_Unidades"))
                        ' The five period channels all read Periodo_Unidades.
                        Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_10) = IIf(IsDBNull(dt(0)("Periodo_Unidades")), "", dt(0)("Periodo_Unidades"))
                        Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_3) = IIf(IsDBNull(dt(0)("Periodo_Unidades")), "", dt(0)("Periodo_Unidades"))
                        Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_MAX) = IIf(IsDBNull(dt(0)("Periodo_Unidades")), "", dt(0)("Periodo_Unidades"))
                        Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_MED) = IIf(IsDBNull(dt(0)("Periodo_Unidades")), "", dt(0)("Periodo_Unidades"))
                        Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_PICO) = IIf(IsDBNull(dt(0)("Periodo_Unidades")), "", dt(0)("Periodo_Unidades"))
                    End If
                End If
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Obteniendo config OLAS")
            End Try
        End Sub
    End Structure

    Public Structure Configuracion_METEO
        Dim Unidades As String()
        ''' <summary>
        ''' Fills the meteo units, here taking each channel's unit from its own column rather than
        ''' from shared ones.
        ''' </summary>
        Public Sub Obtener_Info(idMMB03 As Integer)
            Try
                ' ORDER BY numfilaMETEO DESC LIMIT 1 returns at most the single newest row, the
                ' same row the MAX subquery selects in the other structures.
                Dim Consulta As String =
                    "SELECT * FROM METEO_config WHERE idMMB03 = '" & idMMB03 &
                    "' ORDER BY numfilaMETEO DESC LIMIT 1"
                Dim dt As New DataTable
                Dim adapter As New MySqlDataAdapter
                If ObtenerTabla(Consulta, adapter, dt) Then
                    If dt.Rows.Count > 0 Then
                        ' Upper bound 17 gives 18 slots, more than the ten channels set below, so
                        ' unlisted slots stay Nothing.
                        ReDim Preserve Unidades(17)
                        Unidades(CTE_CANALES_METEO.CANAL_VELOCIDAD_VIENTO_MEDIA) = IIf(IsDBNull(dt(0)("VelVientoMediaMETEO")), "", dt(0)("VelVientoMediaMETEO"))
                        Unidades(CTE_CANALES_METEO.CANAL_RAFAGA_VIENTO) = IIf(IsDBNull(dt(0)("RafagaVientoMETEO")), "", dt(0)("RafagaVientoMETEO"))
                        Unidades(CTE_CANALES_METEO.CANAL_DIRECCION_VIENTO) = IIf(IsDBNull(dt(0)("DireccionVientoMETEO")), "", dt(0)("DireccionVientoMETEO"))
                        Unidades(CTE_CANALES_METEO.CANAL_DIRECCION_RAFAGA_VIENTO) = IIf(IsDBNull(dt(0)("DireccionRafagaVientoMETEO")), "", dt(0)("DireccionRafagaVientoMETEO"))
                        Unidades(CTE_CANALES_METEO.CANAL_TEMPERATURA_AIRE) = IIf(IsDBNull(dt(0)("TemperaturaAireMETEO")), "", dt(0)("TemperaturaAireMETEO"))
                        Unidades(CTE_CANALES_METEO.CANAL_HUMEDAD_RELATIVA) = IIf(IsDBNull(dt(0)("HumedadRelativaMETEO")), "", dt(0)("HumedadRelativaMETEO"))
                        Unidades(CTE_CANALES_METEO.CANAL_PUNTO_ROCIO) = IIf(IsDBNull(dt(0)("PuntoRocioMETEO")), "", dt(0)("PuntoRocioMETEO"))
                        Unidades(CTE_CANALES_METEO.CANAL_PRESION_AIRE) = IIf(IsDBNull(dt(0)("PresionAireMETEO")), "", dt(0)("PresionAireMETEO"))
                        Unidades(CTE_CANALES_METEO.CANAL_TENDENCIA_PRESION_AIRE) = IIf(IsDBNull(dt(0)("TendenciaPresionAireMETEO")), "", dt(0)("TendenciaPresionAireMETEO"))
                        Unidades(CTE_CANALES_METEO.CANAL_ESTADO_MAR) = IIf(IsDBNull(dt(0)("EstadoMarMETEO")), "", dt(0)("EstadoMarMETEO"))
                    End If
                End If
            Catch ex As Exception
                ' Errors are reported to the user and not raised, so the caller cannot tell a
                ' failed load from an empty one.
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Obteniendo config OLAS")
            End Try
        End Sub
    End Structure

    Public Structure Informacion_MMB03
        Public ts() As TimeSpan
        Public FechaHora() As Date

        ''' <summary>
        ''' Runs the latest-row query on MMB03_datos for the id and checks whether a row came back.
        ''' </summary>
        Public Sub Obtener_Info(idMMB03 As Integer)
            Try
                ' As with the other tables, MAX(numfilaMMB03) limits the match to the newest row
                ' for this id.
                Dim Consulta As String =
                    "SELECT * FROM MMB03_datos WHERE idMMB03 = '" & idMMB03 &
                    "' AND numfilaMMB03 = (SELECT MAX(numfilaMMB03) FROM MMB03_datos WHERE idMMB03 = '" & idMMB03 & "')"

                Dim dt As New DataTable
                Dim adapter As New MySqlDataAdapter

                If ObtenerTabla(Consulta, adapter, dt) Then
                    If dt.Rows.Count > 0 Then
                    End If
                End If
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Obteniendo config OLAS")
            End Try
        End Sub
    End Structure

    Partial Public Structure NuevaCapa_ADCP
        ''' <summary>
        ''' NumCelda and Profundidad identify the cell and are not cleared by Inicializar; the
        ''' arrays below hold one value per sample.
        ''' </summary>
        Public NumCelda As Integer, Profundidad As Decimal
        Public ts() As TimeSpan
        Public FechaHora() As Date
        Public Velocidad_Z() As Double
        Public Velocidad() As Double
        Public Direccion() As Double
        Public Amplitud() As Double
        Public Correlacion() As Double
        Public Amplitud_Beam1() As Double
        Public Amplitud_Beam2() As Double
        Public Amplitud_Beam3() As Double
        Public Correlacion_Beam1() As Double
        Public Correlacion_Beam2() As Double
        Public Correlacion_Beam3() As Double
        ''' <summary>
        ''' Sets every sample array to Nothing so that later ReDim Preserve calls start from empty
        ''' arrays instead of appending to the previous layer's data.
        ''' </summary>
        Public Sub Inicializar()
            Try
                ts = Nothing
                FechaHora = Nothing
                Velocidad = Nothing
                Direccion = Nothing
                Velocidad_Z = Nothing
                Amplitud = Nothing
                Correlacion = Nothing

                Amplitud_Beam1 = Nothing
                Amplitud_Beam2 = Nothing
                Amplitud_Beam3 = Nothing

                Correlacion_Beam1 = Nothing
                Correlacion_Beam2 = Nothing
                Correlacion_Beam3 = Nothing
            Catch ex As Exception
                ' Reported with an ADCP caption; nothing here is expected to throw, since each
                ' step is a plain field assignment.
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Inicializando sensor: ADCP")
            End Try
        End Sub

    End Structure

End Module
