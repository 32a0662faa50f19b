' Builds a read-only summary of one station, picked by index from EstacionMMB03: its latest
' position, consumption and battery charge, its most recent ADCP and wave configuration, and the
' unit text for the ADCP, CTD and wave channels. When the form loads, four loaders run in a fixed
' order. Each one reads the same station entry through mvarIndEst and escapes that station's id
' before building a MySQL query. Each query selects the row with the highest row number for that
' id. Errors are shown through ModMsgBox.MsgBoxOni and are not passed on to the caller.
Imports MySql.Data.MySqlClient


Public Class frmResumenInfo

    Public mvarIdMMB03 As String
    ''' <summary>
    ''' Index into EstacionMMB03 that every loader uses. The caller must set it before the form is
    ''' shown, because Load reads it straight away. An index outside the array raises an exception
    ''' inside each loader, and that loader then shows it as a message.
    ''' </summary>
    Public mvarIndEst As Integer

    ''' <summary>
    ''' Data is loaded only once, at Load time. If the station changes later, the labels do not
    ''' refresh unless Cargar_Informacion is called again.
    ''' </summary>
    Private Sub frmResumenInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Lets the form take a background color that includes alpha transparency.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)

        Cargar_Informacion()

    End Sub

    ''' <summary>
    ''' Runs the loaders in sequence. Each loader has its own Try, so a failure in one still lets
    ''' the later ones run. This outer Try only catches anything that escapes them.
    ''' </summary>
    Private Sub Cargar_Informacion()

        Try

            Cargar_Informacion_MMB03()
            Cargar_Informacion_ADCP()
            Cargar_Informacion_CTD()
            Cargar_Informacion_OLAS()

        Catch ex As Exception

            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")

        End Try

    End Sub

    ''' <summary>
    ''' Fills the position, consumption and battery labels from the newest MMB03_datos row for the
    ''' station.
    ''' </summary>
    Private Sub Cargar_Informacion_MMB03()

        Try

            ' Placeholder dashes are written first. If the query fails, returns no rows, or a
            ' column is null, the label still shows a defined text instead of its designer
            ' default.
            lblLatLong.Text = " Latitud: - " & Chr(186) & ",  Longitud:  - " & Chr(186)
            lblConsumo.Text = "Consumo: - "
            lblCargaBateria.Text = "Carga de batería: - % "

            Dim dt As New DataTable, sSQL, id As String

            id = EstacionMMB03(mvarIndEst).MMB03_ID
            ' A Nothing id is left as it is. Concatenating Nothing in VB yields an empty string,
            ' so the query then looks for idMMB03 = ''.
            If id IsNot Nothing Then id = MySqlHelper.EscapeString(id)
            ' The subquery picks the highest numfilaMMB03 for the same id, so at most one row per
            ' matching maximum comes back. Only row 0 is read.
            sSQL = "SELECT * FROM MMB03_datos WHERE idMMB03 = '" & id & "' AND numfilaMMB03 = (SELECT MAX(numfilaMMB03) FROM MMB03_datos WHERE idMMB03 = '" & id & "')"

            Dim da As New Global.MySql.Data.MySqlClient.MySqlDataAdapter
            ' The table is read only when ObtenerTabla returns True. Otherwise the placeholders
            ' set above remain.
            If ObtenerTabla(sSQL, da, dt) Then
                If dt.Rows.Count > 0 Then
                    ' Latitude and longitude are written together. If either one is null, both
                    ' keep the placeholder, so a half-filled position never appears.
                    If Not IsDBNull(dt(0)("latitudMMB03")) And Not IsDBNull(dt(0)("longitudMMB03")) Then
                        lblLatLong.Text = " Latitud: " & dt(0)("latitudMMB03") & ",  " & " Longitud: " & dt(0)("longitudMMB03")
                    End If
                    If Not IsDBNull(dt(0)("consumoMMB03")) Then
                        lblConsumo.Text = "Consumo: " & dt(0)("consumoMMB03") & " ."
                    End If
                    If Not IsDBNull(dt(0)("cargabateriaMMB03")) Then
                        lblCargaBateria.Text = "Carga de batería: " & dt(0)("cargabateriaMMB03") & " %"
                    End If
                End If
            End If

        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    ''' <summary>
    ''' Loads ADCP channel units from the in-memory configuration. It also loads the depth,
    ''' blanking, cell size and layer count of two plans from the newest ADCP_config row.
    ''' </summary>
    Private Sub Cargar_Informacion_ADCP()

        Try

            ' LabelX1 to LabelX5 belong to the PlanFino columns and LabelX6 to LabelX10 to the
            ' PlanGrueso columns. LabelX4 and LabelX9 are not touched here.
            LabelX1.Text = "Calado: - "
            LabelX2.Text = "Blanking: - "
            LabelX3.Text = "Tamaño de celda: - "
            LabelX5.Text = "Nº Capas: -"
            LabelX6.Text = "Calado: -"
            LabelX7.Text = "Blanking: -"
            LabelX8.Text = "Tamaño de celda: -"
            LabelX10.Text = "Nº Capas: -"

            ' Unit labels are filled only when the ADCP Unidades collection exists. Each label is
            ' indexed by a channel constant, so every constant used must lie within that
            ' collection.
            If Not IsNothing(EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.ADCP).Unidades) Then
                LabelX11.Text = "Velocidad vertical: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.ADCP).Unidades(CTE_CANALES_ADCP.CANAL_VELOCIDAD_Z)
                LabelX12.Text = "Velocidad: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.ADCP).Unidades(CTE_CANALES_ADCP.CANAL_VELOCIDAD)
                LabelX13.Text = "Dirección: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.ADCP).Unidades(CTE_CANALES_ADCP.CANAL_DIRECCION)
                LabelX14.Text = "Amplitud: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.ADCP).Unidades(CTE_CANALES_ADCP.CANAL_AMPLITUD)
                LabelX15.Text = "Correlación: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.ADCP).Unidades(CTE_CANALES_ADCP.CANAL_CORRELACION)
            End If

            Dim dt As New DataTable, sSQL, id As String

            id = EstacionMMB03(mvarIndEst).MMB03_ID
            If id IsNot Nothing Then id = MySqlHelper.EscapeString(id)
            sSQL = "SELECT * FROM ADCP_config WHERE idMMB03 = '" & id & "' AND numfilaADCP_info = (SELECT MAX(numfilaADCP_info) FROM ADCP_config WHERE idMMB03 = '" & id & "')"

            Dim da As New Global.MySql.Data.MySqlClient.MySqlDataAdapter
            If ObtenerTabla(sSQL, da, dt) Then
                If dt.Rows.Count > 0 Then
                    ' Each column is checked for DBNull on its own. A row with only some values
                    ' filled updates just those labels, and the rest keep their dash.
                    If Not IsDBNull(dt(0)("PlanFino_Calado")) Then
                        LabelX1.Text = "Calado: " & dt(0)("PlanFino_Calado") & " m."
                    End If
                    If Not IsDBNull(dt(0)("PlanFino_Blanking")) Then
                        LabelX2.Text = "Blanking: " & dt(0)("PlanFino_Blanking") & " m."
                    End If
                    If Not IsDBNull(dt(0)("PlanFino_CellSize")) Then
                        LabelX3.Text = "Tamaño de celda: " & dt(0)("PlanFino_CellSize") & " m."
                    End If
                    If Not IsDBNull(dt(0)("PlanFino_NumCapas")) Then
                        LabelX5.Text = "Nº Capas: " & dt(0)("PlanFino_NumCapas")
                    End If
                    If Not IsDBNull(dt(0)("PlanGrueso_Calado")) Then
                        LabelX6.Text = "Calado: " & dt(0)("PlanGrueso_Calado") & " m."
                    End If
                    If Not IsDBNull(dt(0)("PlanGrueso_Blanking")) Then
                        LabelX7.Text = "Blanking: " & dt(0)("PlanGrueso_Blanking") & " m."
                    End If
                    If Not IsDBNull(dt(0)("PlanGrueso_CellSize")) Then
                        LabelX8.Text = "Tamaño de celda: " & dt(0)("PlanGrueso_CellSize") & " m."
                    End If
                    If Not IsDBNull(dt(0)("PlanGrueso_NumCapas")) Then
                        LabelX10.Text = "Nº Capas: " & dt(0)("PlanGrueso_NumCapas")
                    End If
                End If
            End If

        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the CTD unit labels from the in-memory configuration. It also runs the newest-row
    ''' query on CTD_config, but no label is filled from its result.
    ''' </summary>
    Private Sub Cargar_Informacion_CTD()

        Try

            ' When Unidades is Nothing, the CTD unit labels keep whatever text the designer gave
            ' them, because no placeholder is set beforehand.
            If Not IsNothing(EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.CTD).Unidades) Then
                LabelX16.Text = "Temperatura: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_TEMPERATURA)
                LabelX17.Text = "Conductividad: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD)
                LabelX18.Text = "Oxígeno disuelto: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_OXIGENO)
                LabelX19.Text = "Salinidad: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_SALINIDAD)
                LabelX20.Text = "Velocidad del sonido: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_VELOCIDAD_SONIDO)
                LabelX21.Text = "Conductividad específica: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD_ESP)
                LabelX33.Text = "Presión: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.CTD).Unidades(CTE_CANALES_CTD.CANAL_PRESION)
            End If

            Dim dt As New DataTable, sSQL, id As String

            id = EstacionMMB03(mvarIndEst).MMB03_ID
            If id IsNot Nothing Then id = MySqlHelper.EscapeString(id)
            sSQL = "SELECT * FROM CTD_config WHERE idMMB03 = '" & id & "' AND numfilaCTD_info = (SELECT MAX(numfilaCTD_info) FROM CTD_config WHERE idMMB03 = '" & id & "')"

            Dim da As New Global.MySql.Data.MySqlClient.MySqlDataAdapter
            If ObtenerTabla(sSQL, da, dt) Then
                If dt.Rows.Count > 0 Then
                End If
            End If

        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the wave unit labels. It also fills the averaging interval, the height limits and the
    ''' period limits from the newest OLAS_config row.
    ''' </summary>
    Private Sub Cargar_Informacion_OLAS()

        Try

            LabelX35.Text = "Tiempo de promedio: - minutos"
            LabelX36.Text = "Altura mínima: - cm."
            LabelX37.Text = "Altura máxima: - cm."
            LabelX38.Text = "Periodo mínimo: - seg."
            LabelX40.Text = "Periodo máximo: - seg."

            ' The height label takes the unit of the maximum-height channel, the period label the
            ' maximum-period channel, and the direction label the mean-direction channel.
            If Not IsNothing(EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.OLAS).Unidades) Then
                LabelX22.Text = "Altura: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.OLAS).Unidades(CTE_CANALES_OLEAJE.CANAL_ALTURA_MAXIMA)
                LabelX23.Text = "Periodo: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.OLAS).Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_MAX)
                LabelX24.Text = "Dirección: " & EstacionMMB03(mvarIndEst).lstConfig(CTE_SENSORES.OLAS).Unidades(CTE_CANALES_OLEAJE.CANAL_DIR_MEDIA)
            End If

            LabelX35.Text = "Tiempo de promedio: - minutos"
            LabelX36.Text = "Altura mínima: - cm."
            LabelX37.Text = "Altura máxima: - cm."
            LabelX38.Text = "Periodo mínimo: - seg."
            LabelX40.Text = "Periodo máximo: - seg."

            Dim dt As New DataTable, sSQL, id As String

            id = EstacionMMB03(mvarIndEst).MMB03_ID
            If id IsNot Nothing Then id = MySqlHelper.EscapeString(id)
            sSQL = "SELECT * FROM OLAS_config WHERE idMMB03 = '" & id & "' AND  numfilaOLAS = (SELECT MAX(numfilaOLAS) FROM OLAS_config WHERE idMMB03 = '" & id & "')"

            Dim da As New Global.MySql.Data.MySqlClient.MySqlDataAdapter
            If ObtenerTabla(sSQL, da, dt) Then
                If dt.Rows.Count > 0 Then
                    ' The stored interval can be a code (0, 1 or 2) or already a number of minutes
                    ' (10, 30 or 60). Both forms map to the same minutes. For example, a stored 1
                    ' and a stored 30 both display "30 minutos".
                    If Not IsDBNull(dt(0)("IntervaloPromedio")) Then
                        Dim n As Integer = 0
                        ' Any other value, such as 15, matches no Case, so n stays 0 and the label
                        ' reads "Tiempo de promedio: 0 minutos".
                        Select Case dt(0)("IntervaloPromedio")
                            Case 0 : n = 10
                            Case 1 : n = 30
                            Case 2 : n = 60
                            Case 10 : n = 10
                            Case 30 : n = 30
                            Case 60 : n = 60
                        End Select
                        LabelX35.Text = "Tiempo de promedio: " & n & " minutos"
                    End If
                    If Not IsDBNull(dt(0)("ProcesadoAltMin")) Then
                        ' Heights are shown in centimetres and periods in seconds. The value is
                        ' concatenated exactly as the database returns it, with no rounding.
                        LabelX36.Text = "Altura mínima: " & dt(0)("ProcesadoAltMin") & " cm."
                    End If
                    If Not IsDBNull(dt(0)("ProcesadoAltMax")) Then
                        LabelX37.Text = "Altura máxima: " & dt(0)("ProcesadoAltMax") & " cm."
                    End If
                    If Not IsDBNull(dt(0)("ProcesadoPeriodoMin")) Then
                        LabelX38.Text = "Periodo mínimo: " & dt(0)("ProcesadoPeriodoMin") & " s."
                    End If
                    If Not IsDBNull(dt(0)("ProcesadoPeriodoMax")) Then
                        LabelX40.Text = "Periodo máximo: " & dt(0)("ProcesadoPeriodoMax") & " s."
                    End If
                End If
            End If

        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    ''' <summary>
    ''' Hides the minimize button while the form is minimized and shows it again when the form is
    ''' restored or maximized. SizeChanged also fires on a change of window state.
    ''' </summary>
    Private Sub frmResumenInfo_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        Try

            If Me.WindowState = FormWindowState.Minimized Then
                Me.MinimizeBox = False
            Else
                Me.MinimizeBox = True
            End If

        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "")
        End Try

    End Sub

End Class
