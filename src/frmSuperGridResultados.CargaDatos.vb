Imports System.Threading

Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports DevComponents.DotNetBar
Imports System.Data.OleDb

Imports MySql.Data.MySqlClient


Partial Public Class frmSuperGridResultados
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private Sub btnGuardarConfig_Click(sender As Object, e As EventArgs) Handles btnGuardarConfig.Click
        Try
            ' There is nothing to save until a load has bound columns from the table.
            If (IsNothing(tableGlobal)) Then Exit Sub
            If (tableGlobal.Rows.Count = 0) Then Exit Sub

            'Declaraciones>
            Dim strEntrada As String = " "
            Dim nombreConf As String

            Dim StyleDocum As String

            'Busco nombre que no exista por elección del usuario>
            Do While (strEntrada = " ")
                ' The default " " means "ask again". Cancel returns an empty string and leaves,
                ' while accepting the untouched default or a taken name loops.
                strEntrada = InputBox("Nombre para la nueva configuración: ", "Guardar configuración", " ")
                If (strEntrada = "") Then
                    Exit Sub
                ElseIf (strEntrada = " ") Then
                    MsgBoxOni("El nombre no puede ser vacío.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Else
                    ' Names already in the menu are refused, which keeps the lstConf and lstMenu
                    ' keys unique. SortedList.Add throws on a repeated key.
                    If (btnImportarConfig.SubItems.Contains(strEntrada)) Then
                        MsgBoxOni("El nombre esta repetido. Introduzca otro nombre.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                        strEntrada = " "
                    End If
                End If
            Loop
            'Asigno el nombre>
            nombreConf = strEntrada

            Dim atributosColumas As GridColumnCollection = superGridControl1.PrimaryGrid.Columns

            StyleDocum = strEntrada & ";"

            Dim StyleConf As String = ""
            Dim Configuracion As ConfigSuperGrid
            Dim ultimoIndice As Integer = -1
            For Each item In atributosColumas
                Dim Backgrounddefault As Background = item.HeaderStyles.Default.Background
                Dim Backgroundover As Background = item.HeaderStyles.MouseOver.Background

                ' The sixteen channel values add up to more than zero when any header colour is
                ' set. A visible column with all channels zero is not saved.
                If (CInt(Backgrounddefault.Color1.A) + Backgrounddefault.Color1.R + Backgrounddefault.Color1.G + Backgrounddefault.Color1.B + Backgrounddefault.Color2.A + Backgrounddefault.Color2.R + Backgrounddefault.Color2.G + Backgrounddefault.Color2.B + Backgroundover.Color1.A + Backgroundover.Color1.R + Backgroundover.Color1.G + Backgroundover.Color1.B + Backgroundover.Color2.A + Backgroundover.Color2.R + Backgroundover.Color2.G + Backgroundover.Color2.B > 0) Or (item.visible = False) Then
                    ultimoIndice = ultimoIndice + 1
                    Configuracion.Inicializar(ultimoIndice)
                    ' Each column record is "#@#" followed by name, visibility and the sixteen
                    ' channel values, all separated by "#", e.g. "#@#Temp#False#0#0#...".
                    StyleConf = StyleConf & "#@#" & item.Name & "#" & item.Visible & "#" & Backgrounddefault.Color1.A & "#" & Backgrounddefault.Color1.R & "#" & Backgrounddefault.Color1.G & "#" & Backgrounddefault.Color1.B & "#" & Backgrounddefault.Color2.A & "#" & Backgrounddefault.Color2.R & "#" & Backgrounddefault.Color2.G & "#" & Backgrounddefault.Color2.B & "#" & Backgroundover.Color1.A & "#" & Backgroundover.Color1.R & "#" & Backgroundover.Color1.G & "#" & Backgroundover.Color1.B & "#" & Backgroundover.Color2.A & "#" & Backgroundover.Color2.R & "#" & Backgroundover.Color2.G & "#" & Backgroundover.Color2.B
                    Configuracion.NombreCol(ultimoIndice) = item.name
                    Configuracion.Visible(ultimoIndice) = item.Visible
                    Configuracion.ColorDefault(ultimoIndice) = Backgrounddefault
                    Configuracion.ColorMouse(ultimoIndice) = Backgroundover
                End If
            Next

            ' A saved entry reads name;records[CONFIGSG] and is appended to the existing setting,
            ' so earlier configurations stay in front.
            StyleDocum = StyleDocum & StyleConf & "[CONFIGSG]"

            'Guardar Styledocum en archivo>
            My.Settings.ConfigSuperGrid &= StyleDocum
            My.Settings.Save()

            lstConf.Add(nombreConf, Configuracion)

            'Agrego config al menú>
            Dim ButMenu As New ButtonItem(nombreConf, nombreConf)
            AddHandler ButMenu.Click, AddressOf SubMenu_Config_Activar_Click
            Dim lstMenu As New SortedList
            lstMenu.Add(nombreConf, nombreConf)
            For i As Integer = 0 To btnImportarConfig.SubItems.Count - 1
                lstMenu.Add(btnImportarConfig.SubItems.Item(i).Text, btnImportarConfig.SubItems.Item(i).Text)
            Next
            ' The new name's index among all names in sort order is where it is inserted: with "A"
            ' and "C" present, "B" gets position 1.
            Dim pos As Integer = lstMenu.IndexOfKey(nombreConf)
            With btnImportarConfig
                ButMenu.BeginGroup = True
                .SubItems.Insert(pos, ButMenu)
            End With

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub CargarDatos_DesdeBBDD()
        Try
            'Comprobar carga de estaciones>
            If (IsNothing(EstacionMMB03)) OrElse (EstacionMMB03.Count = 0) Then MsgBoxOni("No hay estaciones cargadas.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "") : Exit Sub
            'Comprobar carga de estaciones en SuperGrid>
            If (btnEstaciones.Text = "") Then Exit Sub
            'Obtener parámetros necesarios para la recuperación de datos desde la BBDD (Fechas y mes)>
            mvarFechaIni = New DateTime(dtiInicio.Value.Year, dtiInicio.Value.Month, dtiInicio.Value.Day, dtiInicio.Value.Hour, dtiInicio.Value.Minute, 0)
            mvarFechaFin = New DateTime(dtiFin.Value.Year, dtiFin.Value.Month, dtiFin.Value.Day, dtiFin.Value.Hour, dtiFin.Value.Minute, 59)
            'Comprueba si el rango de fechas supera el máximo>
            If mvarFechaIni.AddDays(ModConstantes.CTE_RANGO_DIAS) < mvarFechaFin Then
                MsgBoxOni("El rango de fechas supera un mes. No es posible continuar.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Exit Sub
            End If
            'Comprobar si la consulta es la primera vez que se abre el formulario>
            If mvarAbiertoPorPrimeraVez = True Then
                mvarAbiertoPorPrimeraVez = False
                mvarFechaIniAnterior = mvarFechaIni
                mvarFechaFinAnterior = mvarFechaFin
                'si está activa la actualización automática, opto por coger la fecha actual como fecha final.
                If swOnOff.Value = True Then mvarFechaFin = Now
                ' The last fetched end is taken after auto-update may replace the end with Now.
                mvarUltimaFecha = mvarFechaFin
            Else
                'Si ya se ha consultado anteriormente, es decir, el form ya está cargado,o bien es la misma estación y la misma campaña, o no.
                If mvarIdMMB03_Anterior = mvarIdMMB03 Then
                    'Si se está consultado la misma estación, se actualzían los datos.
                    Actualizar_Posible_Eliminacion_Filas_tableGlobal()
                    Dim result1 As Integer = Date.Compare(mvarFechaIni, mvarFechaIniAnterior)
                    Dim result2 As Integer = Date.Compare(mvarFechaFin, mvarFechaFinAnterior)
                    ' The previous bounds are updated before any branch, so the next call compares
                    ' with this request even when this one exits early.
                    mvarFechaIniAnterior = mvarFechaIni
                    mvarFechaFinAnterior = mvarFechaFin
                    If ((result1 = 0) And (result2 = 0)) Then 'Fechas inicio y fin igual a las anteriores.
                        Exit Sub
                    ElseIf ((result1 <> 0) Or (result2 < 0)) Then 'Cambiar fecha inicio, pero con igual o menor fecha fin.
                        tableGlobal.Rows.Clear()
                    Else 'La fecha inicio no tiene porque cambiar, sino esta contenida en el rango de fechas anterior, ojo mvarFechaInia se incrementa un segundo.
                        ' Same start with a later end, so only the new tail is fetched. Ends carry
                        ' second 59, so a previous end of 10:20:59 gives a start of 10:21:00.
                        mvarFechaIni = mvarUltimaFecha.AddSeconds(1)
                    End If
                    mvarUltimaFecha = mvarFechaFin
                    ' When the new tail is empty the load stops here quietly instead of showing
                    ' the invalid-dates message below.
                    If mvarFechaIni >= mvarFechaFin Then Exit Sub
                Else
                    'Si la estación consultada es otra, o la campaña, se vacía todo y se vuelve a escribir.
                    tableGlobal.Rows.Clear()
                End If
            End If
            'Comprobación de correcto rango de fechas.>
            If mvarFechaIni >= mvarFechaFin Then
                MsgBoxOni("Las fechas de inicio y fin no son válidas.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Exit Sub
            End If
            'Lanzamos hilo que contiene las consultas MySQL para llenar el SuperGrid.>
            Dim MyThread As New Thread(AddressOf Rellenar_SuperGrid_EntreFechas)
            MyThread.Start()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub Actualizar_Posible_Eliminacion_Filas_tableGlobal()
        Try
            Dim result1 As Integer = Date.Compare(mvarFechaIniAnterior, mvarFechaIni)
            Dim result2 As Integer = Date.Compare(mvarFechaFinAnterior, mvarFechaFin)
            ' The new range covers the old one on both sides, so nothing is removed.
            If ((result1 >= 0) And (result2 <= 0)) Then Exit Sub 'Si está todo en el mismo rango de fechas anterior, no hay borrado de datos.
            Me.Cursor = Cursors.WaitCursor
            Dim filasAntes As Integer = tableGlobal.Rows.Count
            Dim filas As New List(Of DataRow)
            ' Rows are copied to a list first because removing from tableGlobal.Rows while
            ' enumerating it would throw.
            For Each r As DataRow In tableGlobal.Rows
                filas.Add(r)
            Next

            For Each r As DataRow In filas
                Dim tmpFechaHora As DateTime = CDate(r("Fecha/Hora"))
                ' A row goes when it lies in the dropped head [old start, new start) or the
                ' dropped tail (new end, old end]. Rows exactly on the new bounds stay.
                If (((mvarFechaIniAnterior <= tmpFechaHora) And (tmpFechaHora < mvarFechaIni)) Or ((mvarFechaFin < tmpFechaHora) And (tmpFechaHora <= mvarFechaFinAnterior))) Then
                    tableGlobal.Rows.Remove(r)
                End If
            Next

            ' The grid is rebound only if a row was actually removed. Clearing DataSource before
            ' assigning the same table makes it bind again.
            If (filasAntes <> tableGlobal.Rows.Count) Then
                _BaseColumnCount = tableGlobal.Columns.Count
                superGridControl1.PrimaryGrid.DataSource = Nothing
                superGridControl1.PrimaryGrid.DataSource = tableGlobal
                superGridControl1.PrimaryGrid.DataMember = "TABLA_GLOBAL"
                superGridControl1.Refresh()
                Me.Refresh()
                Me.Cursor = Cursors.Default
            End If
            ' The remembered range shrinks only on a side that was trimmed. A widened side keeps
            ' its old bound so the caller can see the widening. A trimmed tail also moves the last
            ' fetched end back, so a later end fetches the trimmed rows again.
            If result1 < 0 Then
                mvarFechaIniAnterior = mvarFechaIni
            End If
            If result2 > 0 Then
                mvarFechaFinAnterior = mvarFechaFin
                mvarUltimaFecha = mvarFechaFin
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub Rellenar_SuperGrid_EntreFechas()
        ' Declared outside Try so the Catch can still close it.
        Dim myConn As New MySqlConnection(RUTA)
        Try
            'Mostrar Calculando:
            FuncionDeDelegado_MostrarCalculando(False)

            Dim lineaConsulta As String = ""
            Dim dataAdapter_SinProfundidades As New MySqlDataAdapter
            Dim dTBase As DataTable
            Dim dtFinal As DataTable

            myConn.Open()
            'Borro la Tabla temporal de la conexión. Esta tabla temporal contiene las ddtt disponibles de cada campaña.
            Dim comando As New MySqlCommand("DROP TEMPORARY TABLE IF EXISTS ztbl_tmp_local", myConn)
            comando.CommandTimeout = 0 'ajusto el tiempo de espera del servidor a infinito, así no sale mensaje de error si es demaciado largao
            comando.ExecuteNonQuery()
            ' LIMIT 0 copies the column layout of ztbl_tmp without any rows.
            comando = New MySqlCommand("CREATE TEMPORARY TABLE ztbl_tmp_local SELECT * FROM ztbl_tmp LIMIT 0", myConn)
            comando.CommandTimeout = 0 'ajusto el tiempo de espera del servidor a infinito, así no sale mensaje de error si es demaciado largao
            comando.ExecuteNonQuery()
            'Inserto los valores entre las fechas adecuadas.>
            Dim tmpConsultaADCP As String = Generar_Consulta_Profundidades_ADCP(mvarIdMMB03)
            Dim tmpConsultaCTD As String = Generar_Consulta_Profundidades_CTD(mvarIdMMB03)
            Dim tmpConsulta As String
            ' UNION removes timestamps repeated across the five sensor tables, giving one ddtt per
            ' moment that has any data. Both bounds are inclusive. The ADCP and CTD fragments sit
            ' right before idMMB03, so they must be empty or end with a connective such as AND.
            ' CInt makes a non-numeric station id throw before the SQL is sent.
            tmpConsulta = "(SELECT DISTINCT ADCP_datos.datetimeADCP AS ddtt FROM ADCP_datos WHERE '" & Format(mvarFechaIni, "yyyy-MM-dd HH:mm:ss") & "' <= ADCP_datos.datetimeADCP AND ADCP_datos.datetimeADCP <= '" & Format(mvarFechaFin, "yyyy-MM-dd HH:mm:ss") & "' AND " & tmpConsultaADCP & " idMMB03 ='" & CInt(mvarIdMMB03) & "') UNION " &
                              "(SELECT DISTINCT CTD_datos.datetimeCTD AS ddtt FROM CTD_datos WHERE '" & Format(mvarFechaIni, "yyyy-MM-dd HH:mm:ss") & "' <= CTD_datos.datetimeCTD AND CTD_datos.datetimeCTD <= '" & Format(mvarFechaFin, "yyyy-MM-dd HH:mm:ss") & "' AND " & tmpConsultaCTD & " idMMB03 ='" & CInt(mvarIdMMB03) & "') UNION " &
                              "(SELECT DISTINCT OLAS_datos.datetimeOLAS AS ddtt FROM OLAS_datos WHERE '" & Format(mvarFechaIni, "yyyy-MM-dd HH:mm:ss") & "' <= OLAS_datos.datetimeOLAS AND OLAS_datos.datetimeOLAS <= '" & Format(mvarFechaFin, "yyyy-MM-dd HH:mm:ss") & "' AND idMMB03 ='" & CInt(mvarIdMMB03) & "') UNION " &
                              "(SELECT DISTINCT METEO_datos.datetimeMETEO AS ddtt FROM METEO_datos WHERE '" & Format(mvarFechaIni, "yyyy-MM-dd HH:mm:ss") & "' <= METEO_datos.datetimeMETEO AND METEO_datos.datetimeMETEO <= '" & Format(mvarFechaFin, "yyyy-MM-dd HH:mm:ss") & "' AND idMMB03 ='" & CInt(mvarIdMMB03) & "') UNION " &
                              "(SELECT DISTINCT MMB03_datos.datetimeMMB03 AS ddtt FROM MMB03_datos WHERE '" & Format(mvarFechaIni, "yyyy-MM-dd HH:mm:ss") & "' <= MMB03_datos.datetimeMMB03 AND MMB03_datos.datetimeMMB03 <= '" & Format(mvarFechaFin, "yyyy-MM-dd HH:mm:ss") & "' AND idMMB03 ='" & CInt(mvarIdMMB03) & "') " &
                              "ORDER BY ddtt DESC"
            tmpConsulta = "INSERT INTO ztbl_tmp_local (ddtt) " & tmpConsulta
            EjecutarInstruccionSQL_ConConexionAbiertaPreviamente(tmpConsulta, myConn, "")
            'Cargar datos de ADCP.>
            FuncionDeDelegado_ProgressBar(8)
            CargarConsulta_DesdeBBDD_ADCP(lineaConsulta)
            FuncionDeDelegado_ProgressBar(16)
            dTBase = New DataTable
            dTBase = CargarDatos_Sensores(lineaConsulta, myConn)
            lineaConsulta = ""
            'Cargar datos de CTD.>
            FuncionDeDelegado_ProgressBar(24)

            CargarConsulta_DesdeBBDD_CTD(lineaConsulta)
            FuncionDeDelegado_ProgressBar(32)
            Dim tablaTemporal As New DataTable
            tablaTemporal = CargarDatos_Sensores(lineaConsulta, myConn)
            lineaConsulta = ""
            FuncionDeDelegado_ProgressBar(40)
            ' Values are copied by row position, not matched by timestamp, so each sensor query
            ' must return its rows in the same count and order as dTBase. Column 0 of each sensor
            ' table is not copied.
            For ii As Integer = 1 To tablaTemporal.Columns.Count - 1
                Dim Columna As DataColumn
                ' Every appended sensor column is typed Decimal, whatever type the source column
                ' has.
                Columna = New DataColumn(tablaTemporal.Columns(ii).ColumnName, Type.GetType("System.Decimal"))
                dTBase.Columns.Add(Columna)
                For Registro = 0 To tablaTemporal.Rows.Count - 1
                    dTBase.Rows(Registro).Item(dTBase.Columns.Count - 1) = tablaTemporal.Rows(Registro).Item(ii)
                Next
            Next
            FuncionDeDelegado_ProgressBar(48)
            tablaTemporal = Nothing
            'Cargar datos de OLAS.>
            CargarConsulta_DesdeBBDD_OLAS(lineaConsulta)
            FuncionDeDelegado_ProgressBar(52)
            Dim tablaTemporalOlas As New DataTable
            tablaTemporalOlas = CargarDatos_Sensores(lineaConsulta, myConn)
            lineaConsulta = ""
            FuncionDeDelegado_ProgressBar(64)
            For ii As Integer = 1 To tablaTemporalOlas.Columns.Count - 1
                Dim Columna As DataColumn
                Columna = New DataColumn(tablaTemporalOlas.Columns(ii).ColumnName, Type.GetType("System.Decimal"))
                dTBase.Columns.Add(Columna)
                For Registro = 0 To tablaTemporalOlas.Rows.Count - 1
                    dTBase.Rows(Registro).Item(dTBase.Columns.Count - 1) = tablaTemporalOlas.Rows(Registro).Item(ii)
                Next
            Next
            FuncionDeDelegado_ProgressBar(72)
            tablaTemporalOlas = Nothing

            'Cargar datos de METEO
            CargarConsulta_DesdeBBDD_METEO(lineaConsulta)
            FuncionDeDelegado_ProgressBar(80)
            Dim tablaTemporalMeteo As New DataTable
            tablaTemporalMeteo = CargarDatos_Sensores(lineaConsulta, myConn)
            lineaConsulta = ""
            FuncionDeDelegado_ProgressBar(88)
            For ii As Integer = 1 To tablaTemporalMeteo.Columns.Count - 1
                Dim Columna As DataColumn
                Columna = New DataColumn(tablaTemporalMeteo.Columns(ii).ColumnName, Type.GetType("System.Decimal"))
                dTBase.Columns.Add(Columna)
                For Registro = 0 To tablaTemporalMeteo.Rows.Count - 1
                    dTBase.Rows(Registro).Item(dTBase.Columns.Count - 1) = tablaTemporalMeteo.Rows(Registro).Item(ii)
                Next
            Next
            FuncionDeDelegado_ProgressBar(96)
            tablaTemporalMeteo = Nothing

            ' The position columns are added only for data version 1, and they are left without
            ' values.
            If CTE_VERSION_ACTUAL_DATOS = 1 Then
                Dim colLat As DataColumn
                colLat = New DataColumn("latitudMMB03", Type.GetType("System.Decimal"))
                dTBase.Columns.Add(colLat)
                Dim colLong As DataColumn
                colLong = New DataColumn("longitudMMB03", Type.GetType("System.Decimal"))
                dTBase.Columns.Add(colLong)
            End If

            dtFinal = New DataTable
            dtFinal = dTBase
            dTBase = Nothing

            If myConn.State = ConnectionState.Open Then myConn.Close()

            If Not IsNothing(dtFinal) Then
                ' Merge appends the previous rows after the new ones and adds any columns only the
                ' old table has. The incremental start one second past the last end keeps fetched
                ' rows from overlapping rows already held.
                Me.Invoke(New MethodInvoker(Sub()
                                                dtFinal.Merge(tableGlobal)
                                                tableGlobal = dtFinal
                                            End Sub))
            End If

            ' The count includes rows kept from earlier loads, so the message appears only when
            ' neither the new fetch nor the previous table has rows.
            If tableGlobal.Rows.Count = 0 Then
                FuncionDeDelegado_MostrarCalculando(True)
                MsgBox("No hay nada que mostrar entre estas fechas.", MsgBoxStyle.Information)
                FuncionDeDelegado_ProgressBar(100)
                Exit Sub
            End If

            Me.Invoke(New MethodInvoker(Sub()
                                            _BaseColumnCount = tableGlobal.Columns.Count()
                                            superGridControl1.PrimaryGrid.DataSource = tableGlobal
                                            superGridControl1.PrimaryGrid.DataMember = "TABLA_GLOBAL"
                                        End Sub))


            FuncionDeDelegado_MostrarCalculando(True)
            FuncionDeDelegado_ProgressBar(100)
        Catch ex As Exception
            FuncionDeDelegado_MostrarCalculando(True)
            FuncionDeDelegado_ProgressBar(100)
            If myConn.State = ConnectionState.Open Then myConn.Close()
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

#Region "Delegado de la barra de progreso"
    ' D E L E G A D O   D E L   C O N T R O L   P R O G R E S B A R .
    Private Sub FuncionDeDelegado_ProgressBar(ByVal ValueIn As Integer)
        If Me.InvokeRequired Then
            Dim MyDelegate As New Delegate_ProgressBar(AddressOf FuncionDeDelegado_ProgressBar)
            ' Invoke blocks the worker until the UI thread has applied the value.
            Me.Invoke(MyDelegate, New Object() {ValueIn})
        Else
            If ValueIn > 0 Then
                pbarArriba.Text = ""
                pbarArriba.Visible = True
                pbarAbajo.Visible = True
            End If
            ' The bar is scaled to the inner width of pbarAbajo: width 302 and value 48 give 144.
            pbarArriba.Width = CInt(((pbarAbajo.Width - 2) / 100) * ValueIn)
            ' Only the last stages, 96 and 100, pass this test. 100 hides the bar, so "ESPERE"
            ' shows during the final merge and binding.
            If ValueIn > 95 Then
                pbarArriba.ForeColor = Color.White
                pbarArriba.Text = "ESPERE"
            End If
            If ValueIn = 100 Then
                pbarArriba.Visible = False
                pbarAbajo.Visible = False
            End If
        End If
    End Sub
#End Region

#Region "Delegado para establecer MostrarDiaOK."
    ' D E L E G A D O   P A R A   E S T A B L E C E R   " M o s t r a r D i a O K ".
    Private Sub FuncionDeDelegado_MostrarCalculando(ByVal Mostrar As Boolean)
        If Me.InvokeRequired Then
            ' This marshals straight to MostrarCalculando rather than back into this method.
            Dim MyDelegate As New Delegate_MostrarCalculando(AddressOf MostrarCalculando)
            Me.Invoke(MyDelegate, New Object() {Mostrar})
        Else
            MostrarCalculando(Mostrar)
        End If
    End Sub

    Private Sub MostrarCalculando(ByVal Mostrar As Boolean)
        Try
            ' False means a load is starting. The shell stays disabled with a wait cursor until
            ' the worker calls back with True.
            If Not Mostrar Then
                MetroShell1.Enabled = False
                lblCalculando.Visible = True
                Me.Cursor = Cursors.WaitCursor
            Else
                lblCalculando.Visible = False
                MetroShell1.Enabled = True
                Me.Cursor = Cursors.Default

            End If
            Me.Refresh()
        Catch ex As Exception
            'El try-catch-end es porque si se hace parte del proceso mal se reinicia siempre no se por que lo reinicio.
            lblCalculando.Visible = False
            MetroShell1.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Refresh()
        End Try
    End Sub

#End Region
End Class
