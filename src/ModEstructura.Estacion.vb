' Loads and refreshes the per-sensor state of a monitoring station and builds SQL fragments
' against a MySQL database. NuevaEstacion_MMB03.Inicializar first asks which sensors have data.
' For each present sensor it stores the configuration, refreshes the layers and refreshes the
' channel list, advancing a progress bar on Form1 as it goes. Actualizar_Capas and
' Actualizar_Datos_EntreFechas later reuse the ExisteSensor flags it set, and station lookups go
' through the module-level EstacionMMB03 array. The ADCP helpers read a station's newest
' ADCP_config row to fill units or to build a depth filter, and GetLimiteNumFilas finds the
' row-number range of a sensor's data inside a date window.
Imports MySql.Data.MySqlClient

Partial Module ModEstructura

    ''' <summary>
    ''' Holds one station's state; all of its per-sensor lists are SortedLists keyed by a
    ''' CTE_SENSORES value.
    ''' </summary>
    Public Structure NuevaEstacion_MMB03

        ''' <summary>
        ''' Indexed by the integer value of each CTE_SENSORES member, so it must reach the largest
        ''' member's value; it is set by Inicializar, and the later loops index it unguarded, so
        ''' calling them before Inicializar throws to the caller.
        ''' </summary>
        Public ExisteSensor() As Boolean
        Public MMB03_ID As Integer
        Public MMB03_Alias As String
        Public lstSeries As SortedList
        ''' <summary>
        ''' Each value is the Configuracion_* structure built for that sensor by
        ''' Actualizar_Configuracion_Sensor.
        ''' </summary>
        Public lstConfig As SortedList
        ''' <summary>
        ''' Each value is itself a SortedList, or Nothing, as Copiar_lstSensores_To expects when it
        ''' copies it.
        ''' </summary>
        Public lstSensores As SortedList
        Public lstCanales As SortedList
        Public Sub Inicializar()
            Try
                Dim indSensor As Integer = 0
                Dim IncrementoBarra As Integer = 8

                Form1.pbarArriba.ForeColor = Color.White
                Form1.pbarArriba.TextAlign = ContentAlignment.MiddleLeft
                ' IndexOf scans the whole module array, so element 0 only serves as the receiver
                ' of the call; if this station's ID is absent the index is -1, the lookup throws
                ' and the Catch below clears the bar.
                Form1.pbarArriba.Text = "Cargando " & EstacionMMB03(EstacionMMB03(0).IndexOf(Me.MMB03_ID)).MMB03_Alias

                Form1.FuncionDeDelegado_ProgressBar(0)
                Form1.Refresh()

                Me.ExisteSensor = Obtener_Sensores_ConDatos(Me.MMB03_ID)

                Dim CTE_SENSOR As Integer
                For Each CTE_SENSOR In [Enum].GetValues(GetType(CTE_SENSORES))
                    If Me.ExisteSensor(CTE_SENSOR) Then
                        ' Actualizar config
                        Me.Actualizar_Configuracion_Sensor(CTE_SENSOR, Me.lstConfig)

                        ' The value is passed before it grows, so each present sensor moves the
                        ' bar by 24; with two present sensors the calls send 0, 8, 16, 24, 32 and
                        ' 40, then the jump to 100 below.
                        Form1.FuncionDeDelegado_ProgressBar(indSensor)
                        indSensor = indSensor + IncrementoBarra

                        ' Actualizar capas existentes
                        Actualizar_Capas_Existentes_PorEstacion(Me.MMB03_ID, CTE_SENSOR, Me.lstSensores)

                        Form1.FuncionDeDelegado_ProgressBar(indSensor)
                        indSensor = indSensor + IncrementoBarra

                        ' Actualizar lista canales
                        Actualizar_Lista_Canales(CTE_SENSOR, Me.lstCanales)

                        Form1.FuncionDeDelegado_ProgressBar(indSensor)
                        indSensor = indSensor + IncrementoBarra
                    End If
                Next

                Form1.FuncionDeDelegado_ProgressBar(100)
                Form1.pbarArriba.Text = ""
            Catch ex As Exception
                ' The bar is reset on failure too, so it is never left part-way filled while the
                ' message box shows.
                Form1.pbarArriba.Text = ""
                Form1.FuncionDeDelegado_ProgressBar(100)
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Inicializando estación.")
            End Try
        End Sub
        ''' <summary>
        ''' ByRef lets a Nothing list be replaced by a new one, so a station whose lstConfig starts
        ''' empty gets its field assigned here.
        ''' </summary>
        Public Sub Actualizar_Configuracion_Sensor(ByVal CTE_SENSOR As CTE_SENSORES, ByRef lstConfigIn As SortedList)
            Try
                Dim lstConfig As New SortedList

                ' When the caller passes a list, lstConfig and lstConfigIn are the same object, so
                ' the else branches below write into that same list; when it is Nothing, the key
                ' is never found and the Add branch always runs.
                If Not IsNothing(lstConfigIn) Then lstConfig = lstConfigIn
                Select Case CTE_SENSOR
                    Case CTE_SENSORES.ADCP
                        Dim Obj As New Configuracion_ADCP
                        Obj.Obtener_Info(Me.MMB03_ID)

                        ' An existing entry is overwritten rather than added again, because Add on
                        ' a SortedList throws on a duplicate key.
                        If lstConfig.IndexOfKey(CTE_SENSOR) = -1 Then
                            lstConfig.Add(CTE_SENSOR, Obj)
                        Else
                            lstConfigIn(CTE_SENSOR) = Obj
                        End If

                        lstConfigIn = lstConfig
                    Case CTE_SENSORES.CTD
                        Dim Obj As New Configuracion_CTD
                        Obj.Obtener_Info(Me.MMB03_ID)

                        If lstConfig.IndexOfKey(CTE_SENSOR) = -1 Then
                            lstConfig.Add(CTE_SENSOR, Obj)
                        Else
                            lstConfigIn(CTE_SENSOR) = Obj
                        End If

                        lstConfigIn = lstConfig
                    Case CTE_SENSORES.OLAS
                        Dim Obj As New Configuracion_OLEAJE
                        Obj.Obtener_Info(Me.MMB03_ID)

                        If lstConfig.IndexOfKey(CTE_SENSOR) = -1 Then
                            lstConfig.Add(CTE_SENSOR, Obj)
                        Else
                            lstConfigIn(CTE_SENSOR) = Obj
                        End If

                        lstConfigIn = lstConfig
                    Case CTE_SENSORES.METEO
                        Dim Obj As New Configuracion_METEO
                        Obj.Obtener_Info(Me.MMB03_ID)

                        If lstConfig.IndexOfKey(CTE_SENSOR) = -1 Then
                            lstConfig.Add(CTE_SENSOR, Obj)
                        Else
                            lstConfigIn(CTE_SENSOR) = Obj
                        End If

                        lstConfigIn = lstConfig
                    ' No configuration object is built or stored for this sensor.
                    Case CTE_SENSORES.MMB03

                End Select
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            End Try
        End Sub
        Public Sub Actualizar_Capas()
            Dim CTE_SENSOR As Integer
            For Each CTE_SENSOR In [Enum].GetValues(GetType(CTE_SENSORES))
                If Me.ExisteSensor(CTE_SENSOR) Then
                    ' Actualizar capas existentes
                    Actualizar_Capas_Existentes_PorEstacion(Me.MMB03_ID, CTE_SENSOR, Me.lstSensores)
                End If
            Next
        End Sub
        Public Sub Actualizar_Datos_EntreFechas(ByVal FechaIni As Date, ByVal FechaFin As Date, Optional ByVal RecargarTodo As Boolean = False)
            Dim CTE_SENSOR As Integer

            For Each CTE_SENSOR In [Enum].GetValues(GetType(CTE_SENSORES))
                If Me.ExisteSensor(CTE_SENSOR) Then
                    Actualizar_Datos_Sensor_EntreFechas_PorEstacion(Me.MMB03_ID, CTE_SENSOR, Me.lstSensores, FechaIni, FechaFin, RecargarTodo)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Searches the module array EstacionMMB03, not this instance, and returns the first
        ''' position whose ID matches, or -1 when none matches or the scan fails.
        ''' </summary>
        Public Function IndexOf(ByVal idMMB03 As Integer) As Integer
            Try
                Dim i As Integer
                For i = 0 To EstacionMMB03.Length - 1
                    If EstacionMMB03(i).MMB03_ID = idMMB03 Then
                        IndexOf = i
                        Exit Function
                    End If
                Next
                IndexOf = -1
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
                IndexOf = -1
            End Try
        End Function
        Public Function IndexOf(ByVal Alias_MMB03 As String) As Integer
            Try
                ' Any numeric text is taken as an ID, so an alias that is itself a number, such as
                ' "12", is looked up as ID 12 and never compared as an alias.
                If IsNumeric(Alias_MMB03) Then
                    IndexOf = IndexOf(CInt(Alias_MMB03))
                    Exit Function
                End If
                Dim i As Integer
                For i = 0 To EstacionMMB03.Length - 1
                    If EstacionMMB03(i).MMB03_Alias = Alias_MMB03 Then
                        IndexOf = i
                        Exit Function
                    End If
                Next
                IndexOf = -1
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
                IndexOf = -1
            End Try
        End Function
        ''' <summary>
        ''' Builds a new outer list and a new inner list for each sensor, adding the same keys and
        ''' values, so later adds or removals on the copy do not change lstSensores.
        ''' </summary>
        Public Sub Copiar_lstSensores_To(ByRef lstIn As SortedList)
            Try
                Dim lstAux As New SortedList

                For i As Integer = 0 To lstSensores.Count - 1
                    Dim lstAux2 As New SortedList
                    ' The outer keys must convert to CTE_SENSORES or the copy fails and lstIn
                    ' becomes Nothing.
                    Dim key As CTE_SENSORES = lstSensores.Keys(i)
                    Dim lst As New SortedList

                    lst = lstSensores.Values(i)

                    If Not IsNothing(lst) Then

                        For j As Integer = 0 To lst.Count - 1
                            lstAux2.Add(lst.Keys(j), lst.Values(j))
                        Next
                    End If

                    ' An inner list that was Nothing or empty is stored as Nothing, so the copy
                    ' never holds an empty inner list.
                    If lstAux2.Count = 0 Then lstAux2 = Nothing
                    lstAux.Add(key, lstAux2)
                Next

                lstIn = lstAux

            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
                lstIn = Nothing
            End Try
        End Sub

    End Structure
    ''' <summary>
    ''' Keeps the unit text of each ADCP channel, indexed by CTE_CANALES_ADCP values.
    ''' </summary>
    Public Structure Configuracion_ADCP

        Public Unidades() As String

        Public Sub Obtener_Info(ByVal idMMB03 As Integer)
            Try
                ' obtiene tabla
                Dim SQL As String = "SELECT * FROM ADCP_config WHERE idMMB03 = '" & idMMB03 & "' AND numfilaADCP_info = (SELECT MAX(numfilaADCP_info) FROM ADCP_config WHERE idMMB03 = '" & idMMB03 & "')"
                Dim DT As New DataTable
                Dim MySQLDataAdapter As New MySqlDataAdapter

                If ObtenerTabla(SQL, MySQLDataAdapter, DT) Then
                    If DT.Rows.Count > 0 Then
                        ' Sizes the array to nine slots, indexes 0 to 8, and keeps any earlier
                        ' entries; only five channels are filled, and the rest keep their old
                        ' value or Nothing.
                        ReDim Preserve Me.Unidades(8)
                        ' A NULL column becomes an empty string, so each filled slot holds text;
                        ' with no matching row the array is left as it was.
                        Unidades(CTE_CANALES_ADCP.CANAL_VELOCIDAD_Z) = CStr(IIf(IsDBNull(DT(0)("VelZ_Unidades")), "", DT(0)("VelZ_Unidades")))
                        Unidades(CTE_CANALES_ADCP.CANAL_VELOCIDAD) = CStr(IIf(IsDBNull(DT(0)("Vel_Unidades")), "", DT(0)("Vel_Unidades")))
                        Unidades(CTE_CANALES_ADCP.CANAL_DIRECCION) = CStr(IIf(IsDBNull(DT(0)("Dir_Unidades")), "", DT(0)("Dir_Unidades")))
                        Unidades(CTE_CANALES_ADCP.CANAL_AMPLITUD) = CStr(IIf(IsDBNull(DT(0)("Ampl_Unidades")), "", DT(0)("Ampl_Unidades")))
                        Unidades(CTE_CANALES_ADCP.CANAL_CORRELACION) = CStr(IIf(IsDBNull(DT(0)("Corr_Unidades")), "", DT(0)("Corr_Unidades")))
                    End If
                End If
            Catch ex As Exception
                MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Obteniendo config ADCP")
            End Try

        End Sub
    End Structure
    Partial Public Structure Configuracion_CTD
        Public Unidades() As String


    End Structure

#Region "Generacion Sub-Consultas"
    ''' <summary>
    ''' Returns a WHERE fragment ending in " AND " that keeps only the ADCP depths flagged in
    ''' chkADCPs, or "" when there is no row, any of the eight geometry columns is NULL, or an error
    ''' occurs.
    ''' </summary>
    Public Function Generar_Consulta_Profundidades_ADCP(ByVal idMMB03 As Integer) As String
        Try
            Dim SQL As String

            SQL = "SELECT * FROM ADCP_config WHERE idMMB03 = '" & idMMB03 & "' AND numfilaADCP_info = (SELECT MAX(numfilaADCP_info) FROM ADCP_config WHERE idMMB03 = '" & idMMB03 & "')"

            Dim DT As New DataTable
            Dim MySQLDataAdapter As New MySqlDataAdapter

            If ObtenerTabla(SQL, MySQLDataAdapter, DT) AndAlso DT.Rows.Count > 0 AndAlso (Not IsDBNull(DT(0)("PlanFino_Calado")) And Not IsDBNull(DT(0)("PlanFino_Blanking")) And Not IsDBNull(DT(0)("PlanFino_CellSize")) And Not IsDBNull(DT(0)("PlanFino_NumCapas")) And Not IsDBNull(DT(0)("PlanGrueso_Calado")) And Not IsDBNull(DT(0)("PlanGrueso_Blanking")) And Not IsDBNull(DT(0)("PlanGrueso_CellSize")) And Not IsDBNull(DT(0)("PlanGrueso_NumCapas"))) Then

                Dim NumCapasPF As Integer = CInt(DT(0)("PlanFino_NumCapas"))
                Dim NumCapasPG As Integer = CInt(DT(0)("PlanGrueso_NumCapas"))
                Dim CellSizePF As Single = CSng(DT(0)("PlanFino_CellSize"))
                Dim CellSizePG As Single = CSng(DT(0)("PlanGrueso_CellSize"))
                Dim CaladoPF As Single = CSng(DT(0)("PlanFino_Calado"))
                Dim CaladoPG As Single = CSng(DT(0)("PlanGrueso_Calado"))
                Dim BlankingPF As Single = CSng(DT(0)("PlanFino_Blanking"))
                Dim BlankingPG As Single = CSng(DT(0)("PlanGrueso_Blanking"))

                Dim VProfundidades As Decimal() = Generar_Vector_Profundidades(NumCapasPF, CellSizePF, CaladoPF, BlankingPF, NumCapasPG, CellSizePG, CaladoPG, BlankingPG)
                ' Character i of this flag string matches depth i, so the string must be at least
                ' as long as the depth vector; a shorter one makes Substring throw and the
                ' function returns "".
                Dim VectorADCPS As String = CStr(DT(0)("chkADCPs"))

                Dim SubConsulta As String = "("
                For i As Integer = 0 To VProfundidades.Count - 1 Step 1
                    If VectorADCPS.Substring(i, 1) = "1" Then
                        ' Replacing the comma forces a dot decimal separator whatever the current
                        ' culture.
                        SubConsulta = SubConsulta & " profundidadADCP = " & VProfundidades(i).ToString.Replace(",", ".") & " OR"
                    End If
                Next
                ' With no depth flagged the group holds FALSE, so the query is valid and selects none.
                If SubConsulta = "(" Then SubConsulta = "( FALSE"

                SubConsulta = SubConsulta & ") AND "
                ' Removes the trailing OR: depths 2.0 and 4.0 with flags "101" give "(
                ' profundidadADCP = 2.0 OR profundidadADCP = 4.0 OR) AND ", which becomes "(
                ' profundidadADCP = 2.0 OR profundidadADCP = 4.0 ) AND ".
                SubConsulta = SubConsulta.Replace("OR)", ")")

                Generar_Consulta_Profundidades_ADCP = SubConsulta
            Else
                Generar_Consulta_Profundidades_ADCP = ""
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Generar_Consulta_Profundidades_ADCP = ""
        End Try
    End Function
    ''' <summary>
    ''' Lists the fine layers first and then the coarse ones, each at draft plus blanking plus its
    ''' layer number times the cell size.
    ''' </summary>
    Private Function Generar_Vector_Profundidades(ByVal NumCapasPF As Integer, ByVal CellSizePF As Single, ByVal CaladoPF As Single, ByVal BlankingPF As Single, ByVal NumCapasPG As Integer, ByVal CellSizePG As Single, ByVal CaladoPG As Single, ByVal BlankingPG As Single) As Decimal()
        Try
            Dim CaladoTotalPF As Single = CaladoPF + BlankingPF
            Dim CaladoTotalPG As Single = CaladoPG + BlankingPG
            Dim Profundidades() As Decimal
            ' Two layers plus one give indexes 0 to 2; zero layers in total gives an empty array,
            ' and a negative total throws and yields Nothing, which then makes the caller return
            ' "".
            ReDim Preserve Profundidades(NumCapasPF + NumCapasPG - 1)

            For i As Integer = 0 To Profundidades.Length - 1
                If i <= NumCapasPF - 1 Then
                    'configuracion fina
                    Profundidades(i) = CaladoTotalPF + (i + 1) * CellSizePF
                Else
                    ' The coarse layers are numbered again from 1: fine with 2 layers, cell 0.5,
                    ' draft 1 and blanking 0.5 gives 2.0 and 2.5; coarse with cell 2, draft 1 and
                    ' blanking 1 gives 2 + 1 × 2 = 4.0 at index 2.
                    Profundidades(i) = CaladoTotalPG + ((i + 1) - NumCapasPF) * CellSizePG
                End If
            Next
            Generar_Vector_Profundidades = Profundidades
        Catch ex As Exception
            Generar_Vector_Profundidades = Nothing
        End Try
    End Function
#End Region
    ''' <summary>
    ''' IndEst is a position in EstacionMMB03, not a station ID; Cte_Sensor is spliced into the
    ''' column and table names, such as numfila + name and name + _datos.
    ''' </summary>
    Public Function GetLimiteNumFilas(ByVal IndEst As Integer, ByVal Cte_Sensor As String, ByVal FechaIni As Date, ByVal FechaFin As Date) As Integer()
        Dim Inf As Integer = -1
        Dim Sup As Integer = -1
        Try
            ' Variables
            Dim SQL As String
            Dim DT As New DataTable
            ' The bounds go in as @fecha1 and @fecha2 and are passed with FechaIni and FechaFin to
            ' ObtenerTabla_EntreFechas; both ends are inclusive on the date plus time of each row.
            Dim MySQLDataAdapter As New MySqlDataAdapter

            ' Generar consulta
            SQL = "SELECT MIN(numfila" & Cte_Sensor & ") AS minFila, MAX(numfila" & Cte_Sensor & ") AS maxFila " & _
                   "FROM " & Cte_Sensor & "_datos " & _
                   "WHERE idMMB03=" & EstacionMMB03(IndEst).MMB03_ID & _
                   " AND @fecha1 <= ADDTIME(fecha" & Cte_Sensor & ", hora" & Cte_Sensor & ")" & _
                   " AND ADDTIME(fecha" & Cte_Sensor & ", hora" & Cte_Sensor & ")  <= @fecha2"
            ' Obtener tabla
            If ObtenerTabla_EntreFechas(SQL, MySQLDataAdapter, DT, FechaIni, FechaFin) Then
                ' With no row in the window, MIN and MAX come back as NULL, fail IsNumeric, and
                ' the result stays {-1, -1}.
                If Not IsNothing(DT) AndAlso DT.Rows.Count > 0 AndAlso IsNumeric(DT.Rows(0)("minFila")) AndAlso IsNumeric(DT.Rows(0)("maxFila")) Then
                    Inf = CInt(DT.Rows(0)("minFila"))
                    Sup = CInt(DT.Rows(0)("maxFila"))
                    GetLimiteNumFilas = {Inf, Sup}
                    Exit Function
                End If
            End If
            ' Every path that does not find both limits, including a failed query or an exception,
            ' returns {-1, -1}, so callers test for -1 instead of catching.
            GetLimiteNumFilas = {Inf, Sup}
        Catch ex As Exception
            GetLimiteNumFilas = {Inf, Sup}
        End Try
    End Function

End Module
