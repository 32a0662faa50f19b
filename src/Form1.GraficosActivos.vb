' Brings the MDI chart windows in line with the checked nodes of the advEstaciones tree.
' Actualizar_Graficos_Activos first clears three "something was drawn" flags and lets the
' comparison and instantaneous routines handle their own branches. It then walks every station,
' sensor, channel and layer, drawing checked series and their derived operation values through
' Crear_Formulario and Mostrar_Datos_Serie, and removing unchecked ones. Each station's lstSeries
' records what was drawn, keyed by tree node name, and a closing pass uses it to drop stale series
' and close chart windows left empty. The comparison routine reads the MySQL sensor tables
' directly and puts one series per station in a shared window per channel.
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.VisualBasic.Logging
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports System.Threading
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports GMap.NET.WindowsForms.Markers
Imports DevComponents.WinForms

Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm

#Region "Declaraciones: Cargar en treView calibración sensores"

    '****************************************************************************
    'FUNCION:       Actualizar_Graficos_Activos                    FECHA: 25/02/2015
    '****************************************************************************
    Private Sub Actualizar_Graficos_Activos(Optional ByVal NombreNodo As String = "")

        ' Any exception that escapes the inner handlers ends the whole refresh here: the progress
        ' bar is completed and the message is shown to the user.
        Try
            ' With an empty selection the method reports it, completes the progress bar so the UI
            ' does not look stuck, and returns before any flag or window is touched.
            If lstTreeViewPropiedades.Count = 0 Then
                MsgBoxOni("No ha seleccionado nada para graficar.", vbInformation, vbOKCancel, "")
                FuncionDeDelegado_ProgressBar(100)
                Exit Sub
            End If

            ' These flags are cleared before any drawing so that the check at the end reflects
            ' only this run. The comparison routine sets the first one, and the per-station loop
            ' below sets the third whenever it draws a checked node.
            mvarAlgoActualizadoEn_GrafComparativas = False
            mvarAlgoActualizadoEn_GrafInstantaneas = False
            mvarAlgoActualizadoEn_Graficas = False

            ' Both helpers get the same node name and run before the per-station loop. The
            ' comparison routine returns at once unless the name is empty or starts with "-1_", so
            ' it only acts on its own branch.
            Actualizar_Graficos_Activos_Comparativa(NombreNodo)
            Actualizar_Graficos_Activos_Instantaneos(NombreNodo)

            ' The progress bar starts at 50 and rises by IncremPorColumna for each sensor found on
            ' each station. The Integer target rounds 13.5 / count: 1 station gives 14, 2 stations
            ' give 7, 3 stations give 4.5, which rounds to 4.
            Dim Valor As Integer = 50, IncremPorColumna As Integer = 0
            If IsNothing(EstacionMMB03) = False AndAlso EstacionMMB03.Count > 0 Then
                IncremPorColumna = 13.5 / EstacionMMB03.Count
            End If

            Dim ActualizadoNodo As Boolean = False
            Dim IdEstacion As String = ""
            Dim TipoSerie As String = ""
            Dim CodigoSensor As String = ""
            Dim Seccion As String = ""
            Dim Separador As String = ""

            ' The station index j is also the first segment of every tree node name built below,
            ' such as "0_CTD_<depth>_temp", so node lookups depend on the array order.
            For j As Integer = 0 To EstacionMMB03.Length - 1

                IdEstacion = EstacionMMB03(j).MMB03_ID

                'Borramos todas las series que no existan
                Dim series As New SortedList
                ' SortedList is a reference type, so when the station already has a list, series
                ' is that same object. Removals made through lstSeries further down therefore also
                ' show up in series.
                If IsNothing(EstacionMMB03(j).lstSeries) = False Then
                    series = EstacionMMB03(j).lstSeries
                Else
                    series.Clear()
                End If

                ' The enum values are walked as Object, so the sensor and layer members used later
                ' are resolved by late binding. Sensors that the station does not report are
                ' skipped before the progress bar moves.
                For Each Sensor In [Enum].GetValues(GetType(CTE_SENSORES))
                    If EstacionMMB03(j).ExisteSensor(Sensor) = False Then
                        Continue For
                    Else
                        FuncionDeDelegado_ProgressBar(Valor)
                        Valor = Valor + IncremPorColumna

                        ' A sensor that exists but has no layer list contributes nothing to draw.
                        ' Its stored series are still handled by the closing pass after these
                        ' loops.
                        If IsNothing(EstacionMMB03(j).lstSensores(Sensor)) Then
                            Continue For
                        Else
                            Dim ContadorCanales As Integer = 0
                            CodigoSensor = Sensor.ToString
                            Seccion = ""
                            Separador = ""
                            ' Each branch fixes how many channel passes to make and how the series
                            ' name is built. ADCP series read "Prof. = <depth> m." and CTD series
                            ' read "Nivel: <depth> m.". For OLAS and METEO both parts stay empty,
                            ' so the node text is used instead.
                            If Sensor = CTE_SENSORES.ADCP Then
                                ContadorCanales = [Enum].GetValues(GetType(CTE_CANALES_ADCP)).Length
                                Seccion = "Prof. = "
                                Separador = " m."
                            ElseIf Sensor = CTE_SENSORES.CTD Then
                                ContadorCanales = [Enum].GetValues(GetType(CTE_CANALES_CTD)).Length
                                Seccion = "Nivel: "

                                'Bloque Agregado 09/04/2013----[ INICIO ]--------------------

                                Separador = " m."

                                'Bloque Agregado 09/04/2013----[ FINAL ]---------------------


                            ElseIf Sensor = CTE_SENSORES.OLAS Then
                                ContadorCanales = [Enum].GetValues(GetType(CTE_CANALES_OLEAJE)).Length
                            ElseIf Sensor = CTE_SENSORES.MMB03 Then
                                'No hace nada de momento para este tipo de sensor
                            ElseIf Sensor = CTE_SENSORES.METEO Then
                                ContadorCanales = [Enum].GetValues(GetType(CTE_CANALES_METEO)).Length
                            Else
                                Exit Sub
                            End If

                            ' The pass index i stands for channel number i + 1. An enum with N
                            ' members therefore gives channel numbers 1 through N - 1, and these
                            ' are matched against the CTE_CANALES_* values in the Select blocks
                            ' below.
                            For i As Integer = 0 To ContadorCanales - 2

                                ' Each entry is one layer of the sensor, usually one depth. The
                                ' loop variable is replaced by the entry's value, so its arrays
                                ' and FechaHora are read from the layer object.
                                For Each Serie In EstacionMMB03(j).lstSensores(Sensor)
                                    Dim ArraySerie() As Double = Nothing
                                    ' Charts default to Cartesian. Only direction-like channels
                                    ' switch to Polar, and only when the cartesian-direction
                                    ' checkbox is clear.
                                    Dim TipoGrafico As TIPO_GRAFICO = TIPO_GRAFICO.Cartesiano
                                    Dim ProfundidadSensor As Decimal = 0
                                    Dim IdProfundidad As Integer = 0
                                    Dim UnidadMedida As String = ""

                                    Select Case Sensor
                                        Case CTE_SENSORES.ADCP
                                            Serie = CType(CType(Serie, DictionaryEntry).Value, NuevaCapa_ADCP)
                                            ProfundidadSensor = Serie.Profundidad
                                            ' For ADCP the cell number becomes the depth id passed
                                            ' to Mostrar_Datos_Serie. CTD uses IdCTD, and the
                                            ' surface sensors use -1.
                                            IdProfundidad = Serie.NumCelda

                                            Select Case i + 1   '  [CTE_CANALES_ADCP]


                                                Case CTE_CANALES_ADCP.CANAL_VELOCIDAD '= 1.   est_meteo.vel

                                                    TipoSerie = "vel"
                                                    ArraySerie = Serie.Velocidad
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_VELOCIDAD)

                                                Case CTE_CANALES_ADCP.CANAL_DIRECCION '= 2. est_meteo.dir
                                                    TipoSerie = "dir"
                                                    ArraySerie = Serie.Direccion
                                                    If chkDireccionCartesiana.Checked = False Then
                                                        TipoGrafico = TIPO_GRAFICO.Polar
                                                    End If
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_DIRECCION)

                                                Case CTE_CANALES_ADCP.CANAL_VELOCIDAD_Z '= 3.   est_meteo.velZ

                                                    TipoSerie = "velZ"
                                                    ArraySerie = Serie.Velocidad_Z
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_VELOCIDAD_Z)

                                                Case CTE_CANALES_ADCP.CANAL_AMPLITUD '= 4   est_meteo.amp
                                                    TipoSerie = "amp"
                                                    ArraySerie = Serie.Amplitud
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_AMPLITUD)

                                                ' The three beam-amplitude channels reuse the unit
                                                ' of the overall amplitude channel. The
                                                ' beam-correlation channels below likewise reuse the
                                                ' correlation unit.
                                                Case CTE_CANALES_ADCP.CANAL_AMPL_BEAM1 '= 5   est_meteo.amp_b1
                                                    TipoSerie = "amp_b1"
                                                    ArraySerie = Serie.Amplitud_Beam1
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_AMPLITUD)

                                                Case CTE_CANALES_ADCP.CANAL_AMPL_BEAM2 '= 6   est_meteo.amp_b2
                                                    TipoSerie = "amp_b2"
                                                    ArraySerie = Serie.Amplitud_Beam2
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_AMPLITUD)

                                                Case CTE_CANALES_ADCP.CANAL_AMPL_BEAM3 '= 7   est_meteo.amp_b3
                                                    TipoSerie = "amp_b3"
                                                    ArraySerie = Serie.Amplitud_Beam3
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_AMPLITUD)

                                                Case CTE_CANALES_ADCP.CANAL_CORRELACION '= 8   est_meteo.cor
                                                    TipoSerie = "cor"
                                                    ArraySerie = Serie.Correlacion
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_CORRELACION)

                                                Case CTE_CANALES_ADCP.CANAL_CORR_BEAM1 '= 9   est_meteo.cor_b1
                                                    TipoSerie = "cor_b1"
                                                    ArraySerie = Serie.Correlacion_Beam1
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_CORRELACION)

                                                Case CTE_CANALES_ADCP.CANAL_CORR_BEAM2 '= 10  est_meteo.cor_b2
                                                    TipoSerie = "cor_b2"
                                                    ArraySerie = Serie.Correlacion_Beam2
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_CORRELACION)

                                                Case CTE_CANALES_ADCP.CANAL_CORR_BEAM3 '= 11   est_meteo.cor_b3
                                                    TipoSerie = "cor_b3"
                                                    ArraySerie = Serie.Correlacion_Beam3
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_ADCP.CANAL_CORRELACION)


                                            End Select

                                            ''*************************     BLOQUE AGREGADO 8/5/2016      ****************************************
                                            If CTE_VERSION_ACTUAL_DATOS = 2 And (i + 1) >= 3 Then
                                                ' When the data version constant is 2, every ADCP
                                                ' channel from number 3 upward is blanked. Those
                                                ' channels then go through the clearing path instead
                                                ' of being drawn.
                                                ArraySerie = Nothing
                                            End If


                                        Case CTE_SENSORES.CTD
                                            ' CTD layers follow the same pattern as ADCP, but
                                            ' their depth id comes from IdCTD.
                                            Serie = CType(CType(Serie, DictionaryEntry).Value, NuevaCapa_CTD)
                                            ProfundidadSensor = Serie.Profundidad
                                            IdProfundidad = Serie.IdCTD
                                            Select Case i + 1
                                                Case CTE_CANALES_CTD.CANAL_TEMPERATURA '= 1. est_meteo.temp
                                                    TipoSerie = "temp"
                                                    ArraySerie = Serie.Temperatura
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_CTD.CANAL_TEMPERATURA)
                                                Case CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD '= 2. est_meteo.cond
                                                    TipoSerie = "cond"
                                                    ArraySerie = Serie.Conductividad
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD)
                                                Case CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD_ESP '= 3.     est_meteo.condesp
                                                    TipoSerie = "condesp"
                                                    ArraySerie = Serie.ConductividadEsp
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_CTD.CANAL_CONDUCTIVIDAD_ESP)
                                                Case CTE_CANALES_CTD.CANAL_PRESION '= 4.             est_meteo.pres
                                                    TipoSerie = "pres"
                                                    ArraySerie = Serie.Presion
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_CTD.CANAL_PRESION)
                                                Case CTE_CANALES_CTD.CANAL_OXIGENO '= 5.     est_meteo.oxi
                                                    TipoSerie = "oxi"
                                                    ArraySerie = Serie.Oxigeno
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_CTD.CANAL_OXIGENO)
                                                Case CTE_CANALES_CTD.CANAL_SALINIDAD '= 6.    est_meteo.sal
                                                    TipoSerie = "sal"
                                                    ArraySerie = Serie.Salinidad
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_CTD.CANAL_SALINIDAD)
                                                Case CTE_CANALES_CTD.CANAL_VELOCIDAD_SONIDO '= 7.    est_meteo.vel
                                                    TipoSerie = "vel"
                                                    ArraySerie = Serie.VelSonido
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_CTD.CANAL_VELOCIDAD_SONIDO)
                                            End Select

                                        Case CTE_SENSORES.OLAS
                                            Serie = CType(CType(Serie, DictionaryEntry).Value, NuevaCapa_OLAS)
                                            ' The string "0" converts to a Decimal 0, so OLAS and
                                            ' METEO always form chart names with depth 0 and carry
                                            ' no depth id.
                                            ProfundidadSensor = "0"
                                            IdProfundidad = -1

                                            Dim CanalOleaje As CTE_CANALES_OLEAJE = CType(i + 1, CTE_CANALES_OLEAJE)
                                            ' The series type is the channel code stored at
                                            ' position 0 of the station's channel table. The
                                            ' comparison routine matches the same field against
                                            ' the last part of node names.
                                            TipoSerie = EstacionMMB03(j).lstCanales(Sensor)(CanalOleaje)(0)

                                            Select Case i + 1 '  [CTE_CANALES_OLEAJE]
                                                Case CTE_CANALES_OLEAJE.CANAL_NUM_OLAS
                                                    ' The wave-count channel sets no unit, so its axis
                                                    ' label ends with an empty " ()".
                                                    ArraySerie = Serie.NumOlas
                                                Case CTE_CANALES_OLEAJE.CANAL_ALTURA_SIGNIF
                                                    ArraySerie = Serie.AlturaSignificante
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_ALTURA_SIGNIF)
                                                Case CTE_CANALES_OLEAJE.CANAL_ALTURA_SIGNIF_10
                                                    ArraySerie = Serie.AlturaSignificante10
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_ALTURA_SIGNIF_10)
                                                Case CTE_CANALES_OLEAJE.CANAL_ALTURA_MEDIA
                                                    ArraySerie = Serie.AlturaMedia
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_ALTURA_MEDIA)
                                                Case CTE_CANALES_OLEAJE.CANAL_ALTURA_MAXIMA
                                                    ArraySerie = Serie.AlturaMaxima
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_ALTURA_MAXIMA)
                                                Case CTE_CANALES_OLEAJE.CANAL_PERIODO_PICO
                                                    ArraySerie = Serie.PeriodoPico
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_PICO)
                                                Case CTE_CANALES_OLEAJE.CANAL_PERIODO_3
                                                    ArraySerie = Serie.Periodo3
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_3)
                                                Case CTE_CANALES_OLEAJE.CANAL_PERIODO_10
                                                    ArraySerie = Serie.Periodo10
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_10)
                                                Case CTE_CANALES_OLEAJE.CANAL_PERIODO_MED
                                                    ArraySerie = Serie.PeriodoMed
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_MED)
                                                Case CTE_CANALES_OLEAJE.CANAL_PERIODO_MAX
                                                    ArraySerie = Serie.PeriodoMax
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_PERIODO_MAX)
                                                Case CTE_CANALES_OLEAJE.CANAL_DIR_MEDIA
                                                    ArraySerie = Serie.DireccionMedia
                                                    If chkDireccionCartesiana.Checked = False Then
                                                        TipoGrafico = TIPO_GRAFICO.Polar
                                                    End If
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_DIR_MEDIA)
                                                ' Mean dispersion is treated like a direction: it is
                                                ' drawn polar unless the cartesian checkbox is
                                                ' ticked.
                                                Case CTE_CANALES_OLEAJE.CANAL_DISPERSION_MEDIA
                                                    ArraySerie = Serie.DispersionMedia
                                                    If chkDireccionCartesiana.Checked = False Then
                                                        TipoGrafico = TIPO_GRAFICO.Polar
                                                    End If
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_OLEAJE.CANAL_DISPERSION_MEDIA)
                                            End Select
                                        Case CTE_SENSORES.METEO
                                            Serie = CType(CType(Serie, DictionaryEntry).Value, NuevaCapa_METEO)
                                            ProfundidadSensor = "0"
                                            IdProfundidad = -1

                                            Dim CanalMeteo As CTE_CANALES_METEO = CType(i + 1, CTE_CANALES_METEO)
                                            ' If the station has no entry for this METEO channel,
                                            ' Exit For leaves the layer loop. The pass then moves
                                            ' on to the next channel number.
                                            If IsNothing(EstacionMMB03(j).lstCanales(Sensor)(CanalMeteo)) Then
                                                Exit For
                                            End If
                                            TipoSerie = EstacionMMB03(j).lstCanales(Sensor)(CanalMeteo)(0)

                                            Select Case i + 1 '[CTE_CANALES_METEO]
                                                Case CTE_CANALES_METEO.CANAL_VELOCIDAD_VIENTO_MEDIA
                                                    ArraySerie = Serie.VelocidadVientoMedia
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_VELOCIDAD_VIENTO_MEDIA)
                                                Case CTE_CANALES_METEO.CANAL_RAFAGA_VIENTO
                                                    ArraySerie = Serie.RafagaViento
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_RAFAGA_VIENTO)
                                                Case CTE_CANALES_METEO.CANAL_DIRECCION_VIENTO
                                                    ArraySerie = Serie.DireccionViento
                                                    If chkDireccionCartesiana.Checked = False Then
                                                        TipoGrafico = TIPO_GRAFICO.Polar
                                                    End If
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_DIRECCION_VIENTO)
                                                Case CTE_CANALES_METEO.CANAL_DIRECCION_RAFAGA_VIENTO
                                                    ArraySerie = Serie.DireccionRafagaViento
                                                    If chkDireccionCartesiana.Checked = False Then
                                                        TipoGrafico = TIPO_GRAFICO.Polar
                                                    End If
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_DIRECCION_RAFAGA_VIENTO)
                                                Case CTE_CANALES_METEO.CANAL_TEMPERATURA_AIRE
                                                    ArraySerie = Serie.TemperaturaAire
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_TEMPERATURA_AIRE)
                                                Case CTE_CANALES_METEO.CANAL_HUMEDAD_RELATIVA
                                                    ArraySerie = Serie.HumedadRelativa
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_HUMEDAD_RELATIVA)
                                                Case CTE_CANALES_METEO.CANAL_PUNTO_ROCIO
                                                    ArraySerie = Serie.PuntoRocio
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_PUNTO_ROCIO)
                                                Case CTE_CANALES_METEO.CANAL_PRESION_AIRE
                                                    ArraySerie = Serie.PresionAire
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_PRESION_AIRE)
                                                Case CTE_CANALES_METEO.CANAL_TENDENCIA_PRESION_AIRE
                                                    ArraySerie = Serie.TendenciaPresionAire
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_TENDENCIA_PRESION_AIRE)
                                                Case CTE_CANALES_METEO.CANAL_ESTADO_MAR
                                                    ArraySerie = Serie.EstadoMar
                                                    UnidadMedida = EstacionMMB03(j).lstConfig(Sensor).Unidades(CTE_CANALES_METEO.CANAL_ESTADO_MAR)
                                            End Select

                                    End Select

                                    'Bloque Agregado 09/04/2013----[ INICIO ]--------------------
                                    '   Evita graficar la amplitud, media o ruido blanco que no existe en el archivo. 
                                    If (Not IsNothing(ArraySerie) AndAlso ArraySerie.Length > 0 AndAlso ArraySerie.Min() = CTE_NULL AndAlso CTE_NO_MOSTRAR_GRAFICAS_VACIAS) Or (Not IsNothing(ArraySerie) AndAlso ArraySerie.Length = 0) Then
                                        ArraySerie = Nothing 'Graficamos array nulo, para borrar la serie.
                                    End If
                                    'Bloque Agregado 09/04/2013----[ FINAL ]---------------------

                                    'Bloque agregado 27/03/2013
                                    If IsNothing(ArraySerie) Then
                                        ' The clearing path runs inside its own empty Catch. If no
                                        ' tree node carries the built name, the failing nodos(0)
                                        ' access is swallowed and the layer is simply skipped.
                                        Try
                                            ' The chart key is station index, sensor code,
                                            ' corrected depth and series type joined by "_", for
                                            ' example "0_CTD_<depth>_temp". It must equal the tree
                                            ' node's Name for Find to succeed.
                                            Dim NombreGrafico As String = j & "_" & CodigoSensor & "_" & CorreccionDecimal(ProfundidadSensor.ToString) & "_" & TipoSerie
                                            Dim nodos As DevComponents.AdvTree.Node() = _
                                                advEstaciones.Nodes.Find(NombreGrafico, True)
                                            ' The window title is taken from the channel node's
                                            ' grandparent, or from one level higher when that
                                            ' level exists and is not NodoInicial. Layered and
                                            ' unlayered sensors thus share a title prefix.
                                            Dim nodoSuperior As DevComponents.AdvTree.Node = nodos(0).Parent.Parent
                                            If Not IsNothing(nodoSuperior.Parent) AndAlso Not nodoSuperior.Parent.Equals(NodoInicial) Then
                                                nodoSuperior = nodoSuperior.Parent
                                            End If

                                            Dim TituloNuevoGrafico As String = nodoSuperior.Text & " -  Sensor " & CodigoSensor & ": " & nodos(0).Text
                                            Dim NombreSerie As String = Seccion & CorreccionDecimal(ProfundidadSensor.ToString) & Separador

                                            If Seccion = "" And Separador = "" Then
                                                NombreSerie = nodos(0).Text
                                            End If

                                            ' A blanked series only has its points cleared, and
                                            ' only if its window is already open and its node is
                                            ' still checked. The series entry stays in the chart
                                            ' and in lstSeries.
                                            If Existe_Formulario(TituloNuevoGrafico, Nothing) Then
                                                If nodos(0).Checked = True Then
                                                    Dim NewGraf As frmGraf_XY_Polar = Crear_Formulario(j, TituloNuevoGrafico, TipoGrafico, IdEstacion, Sensor, i + 1, ProfundidadSensor)
                                                    If NewGraf.Chart1.Series.IndexOf(NombreSerie) >= 0 Then
                                                        NewGraf.Chart1.Series(NombreSerie).Points.Clear()
                                                    End If
                                                End If
                                            End If

                                        Catch ex As Exception

                                        End Try
                                    End If

                                    If IsNothing(ArraySerie) = False Then
                                        Dim NewGraf As frmGraf_XY_Polar = Nothing
                                        Dim nodosOla As DevComponents.AdvTree.Node() =
                                            advEstaciones.Nodes.Find("0_OLAS", True) 'Si no esta vacio es porque el sensor de oleaje tiene datos y debemos ignorar el sensor meteo.
                                        If nodosOla.Length > 0 Then
                                            For Each nOla As Object In nodosOla(0).Nodes
                                                Dim NombreNodoOla As String = nOla.Name
                                            Next
                                        End If
                                        If nodosOla.Length = 0 Then
                                            nodosOla =
                                                advEstaciones.Nodes.Find("0_METEO", True)
                                            If nodosOla.Length > 0 Then
                                                For Each nOla As Object In nodosOla(0).Nodes
                                                    Dim NombreNodoOla As String = nOla.Name
                                                Next
                                            End If
                                        End If

                                        ' This rebuilds the same key and title as the clearing
                                        ' path, but outside the inner Try. A missing node here
                                        ' reaches the outer handler and ends the refresh with a
                                        ' message.
                                        Dim NombreGrafico As String = j & "_" & CodigoSensor & "_" & CorreccionDecimal(ProfundidadSensor.ToString) & "_" & TipoSerie
                                        Dim nodos As DevComponents.AdvTree.Node() =
                                            advEstaciones.Nodes.Find(NombreGrafico, True)
                                        Dim nodoSuperior As DevComponents.AdvTree.Node = nodos(0).Parent.Parent
                                        If Not IsNothing(nodoSuperior.Parent) AndAlso Not nodoSuperior.Parent.Equals(NodoInicial) Then
                                            nodoSuperior = nodoSuperior.Parent
                                        End If

                                        Dim TituloNuevoGrafico As String = nodoSuperior.Text & " -  Sensor " & CodigoSensor & ": " & nodos(0).Text
                                        Dim NombreSerie As String = Seccion & CorreccionDecimal(ProfundidadSensor.ToString) & Separador

                                        If Seccion = "" And Separador = "" Then
                                            NombreSerie = nodos(0).Text
                                        End If

                                        ' This records whether a window with this title was
                                        ' already open before anything is drawn. An unchecked node
                                        ' removes its series only when that window exists.
                                        Dim ExisteVentana As Boolean = Existe_Formulario(TituloNuevoGrafico, Nothing)
                                        Dim ActualizarTodoElGrafico As Boolean = False

                                        ' NombreNodo may name an operation child instead of the
                                        ' chart node. "0_CTD_<depth>_temp_<op>" with the text
                                        ' after its last "_" removed equals "0_CTD_<depth>_temp".
                                        ' When that named node has no children of its own, the
                                        ' whole chart is redrawn.
                                        If NombreNodo <> "" AndAlso InStr(NombreNodo, "_") > 0 AndAlso Mid(NombreNodo, 1, InStrRev(NombreNodo, "_") - 1) = NombreGrafico Then
                                            Dim nodos2() As DevComponents.AdvTree.Node = advEstaciones.Nodes.Find(NombreNodo, True)
                                            If nodos2.Length > 0 AndAlso nodos2(0).Nodes.Count = 0 Then
                                                ActualizarTodoElGrafico = True
                                            End If
                                        End If

                                        ' An empty NombreNodo means a full refresh in which every
                                        ' chart is processed. Otherwise only the exactly named
                                        ' chart, or the chart owning the named operation child,
                                        ' goes further.
                                        If NombreNodo = "" Or NombreNodo = NombreGrafico Or ActualizarTodoElGrafico = True Then
                                            If NombreNodo = NombreGrafico Or ActualizarTodoElGrafico = True Then
                                                ' ActualizadoNodo is never reset. Once a targeted chart has
                                                ' been handled, every nested loop exits after its
                                                ' first pass, for this station and for all later
                                                ' ones. The per-station closing steps after the
                                                ' loops still run.
                                                ActualizadoNodo = True
                                            End If
                                            ' AunNoAgregado is True only for the main series of a
                                            ' chart, and it is cleared before the operation series
                                            ' below are drawn. Mostrar_Datos_Serie therefore sees
                                            ' the main series as the first one added.
                                            Dim AunNoAgregado As Boolean = True
                                            'Llamada al Sub que imprime los datos.
                                            If nodos(0).Checked = True Then
                                                mvarAlgoActualizadoEn_Graficas = True
                                                NewGraf = Crear_Formulario(j, TituloNuevoGrafico, TipoGrafico, IdEstacion, Sensor, i + 1, ProfundidadSensor)
                                                'multichart
                                                If InStr(TituloNuevoGrafico, "Sensor CTD:") > 0 And chkCTD_9graficas.Checked Then
                                                    NewGraf.mvarMultiChart = True
                                                End If
                                                ' Only a series that Mostrar_Datos_Serie reports as
                                                ' shown is recorded. The stored array is {title,
                                                ' series name, depth, chart type}, and the closing
                                                ' pass reads it back by position.
                                                If Not IsNothing(NewGraf) AndAlso Mostrar_Datos_Serie(NewGraf, TipoGrafico, NombreSerie, nodos(0).Text & " (" & UnidadMedida & ")", Serie.FechaHora, ArraySerie, AunNoAgregado, IdProfundidad, False) = True Then
                                                    If series.ContainsKey(nodos(0).Name) = False Then
                                                        series.Add(nodos(0).Name, {TituloNuevoGrafico, NombreSerie, ProfundidadSensor, TipoGrafico})
                                                    End If
                                                End If
                                            ElseIf ExisteVentana = True Then
                                                'Desabilita la serie
                                                NewGraf = Crear_Formulario(j, TituloNuevoGrafico, TipoGrafico, "", -1, -1, -1)

                                                If NewGraf.Chart1.Series.IndexOf(NombreSerie) >= 0 Then

                                                    NewGraf.Chart1.Series.Remove(NewGraf.Chart1.Series(NombreSerie))
                                                    'Borra serie de la lista
                                                    EstacionMMB03(j).lstSeries.Remove(nodos(0).Name)
                                                    NewGraf.lstProfundidades.Remove(ProfundidadSensor)
                                                    'Borra las columna del grid datos y la serie de datos de todas las graficas que existan.
                                                    Eliminar_Series_GridDatos(NewGraf)
                                                End If
                                            End If

                                            'multichart
                                            AunNoAgregado = False

                                            Dim ArrayOperacion() As Double
                                            ' Child nodes of a channel are derived operations. The
                                            ' text after the child's last "_" names the operation
                                            ' passed to Calcular_Operacion_SobreUnaSerie, and each
                                            ' result is shown as a one-point series called
                                            ' "<series name> (<child text>)".
                                            For Each nodo2 As DevComponents.AdvTree.Node In nodos(0).Nodes
                                                Dim TituloSerie As String = NombreSerie & " (" & nodo2.Text.Trim & ")"
                                                If nodo2.Checked = True Then
                                                    NewGraf = Crear_Formulario(j, TituloNuevoGrafico, TIPO_GRAFICO.Cartesiano, IdEstacion, Sensor, i + 1, ProfundidadSensor)
                                                    ' The array is resized to a single element that
                                                    ' holds the one value computed from the whole
                                                    ' series.
                                                    ReDim Preserve ArrayOperacion(0)
                                                    ArrayOperacion(0) = Calcular_Operacion_SobreUnaSerie(ArraySerie, Mid(nodo2.Name, InStrRev(nodo2.Name, "_") + 1, nodo2.Name.Length))
                                                    If Mostrar_Datos_Serie(NewGraf, TipoGrafico, TituloSerie, nodos(0).Text & " (" & UnidadMedida & ")", Serie.FechaHora, ArrayOperacion, AunNoAgregado, IdProfundidad, True) = True Then
                                                        If series.ContainsKey(nodo2.Name) = False Then
                                                            series.Add(nodo2.Name, {TituloNuevoGrafico, TituloSerie, ProfundidadSensor, TipoGrafico})
                                                        End If
                                                    End If
                                                Else
                                                    ' NewGraf can still be Nothing here when the main
                                                    ' node was unchecked and no window was open. In that
                                                    ' case there is nothing to remove, and the unchecked
                                                    ' operation is skipped.
                                                    If IsNothing(NewGraf) = False AndAlso NewGraf.Chart1.Series.IndexOf(TituloSerie) >= 0 Then
                                                        NewGraf.Chart1.Series.Remove(NewGraf.Chart1.Series(TituloSerie))
                                                        'Borra serie de la lista
                                                        EstacionMMB03(j).lstSeries.Remove(nodo2.Name)
                                                        'Borra las columna del grid datos y la serie de datos de todas las graficas que existan.
                                                        Eliminar_Series_GridDatos(NewGraf)
                                                    End If
                                                End If
                                            Next
                                            If ActualizadoNodo Then
                                                Exit For
                                            End If
                                        End If

                                    End If
                                    If ActualizadoNodo Then
                                        Exit For
                                    End If
                                Next
                                If ActualizadoNodo Then
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    If ActualizadoNodo Then
                        Exit For
                    End If
                Next

                ' The station keeps the list built during this pass. When the station had no list
                ' before, this is the first time it gets one.
                EstacionMMB03(j).lstSeries = series

                'Cerramos graficos abiertos pero sin series, ósea con todas las series desactivadas.
                Dim CerrarGraficos As String = ""

                ' Closing pass. For each sensor, every recorded series whose key contains
                ' "_<sensor>_" is checked against the station's current layers. A series whose
                ' depth is no longer among the layer keys is removed, and a window left with no
                ' series is queued for closing.
                For Each Sensor In [Enum].GetValues(GetType(CTE_SENSORES))
                    Dim NewGraf As frmGraf_XY_Polar = Nothing
                    EstacionMMB03(j).lstSeries = series
                    Dim x
                    Try
                        For Each x In EstacionMMB03(j).lstSeries
                            Try
                                If InStr(x.key, "_" & Sensor.ToString & "_") > 0 Then
                                    ' The stored title and chart type locate the window, using the
                                    ' same placeholder arguments as the removal path above. Any
                                    ' failure on one entry is swallowed so the remaining entries
                                    ' are still checked.
                                    NewGraf = Crear_Formulario(j, x.value(0), x.value(3), "", -1, -1, -1)

                                    If IsNothing(EstacionMMB03(j).lstSensores(Sensor)) = False Then
                                        If EstacionMMB03(j).lstSensores(Sensor).IndexOfKey(x.value(2)) = -1 Then
                                            If NewGraf.Chart1.Series.IndexOf(x.value(1)) >= 0 Then
                                                Dim serieViendo As System.Windows.Forms.DataVisualization.Charting.Series = NewGraf.Chart1.Series(x.value(1))
                                                NewGraf.Chart1.Series.Remove(serieViendo)
                                                If NewGraf.Chart1.Series.Count = 0 Then
                                                    ' Titles are queued as ";title;" so the InStr test
                                                    ' below matches whole titles. For example, ";A;;B;"
                                                    ' matches ";B;" but not ";A B;".
                                                    CerrarGraficos &= ";" & NewGraf.Text & ";"
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' When the sensor has no layer list at all, the recorded
                                        ' window is queued for closing without inspecting its
                                        ' series.
                                        CerrarGraficos &= ";" & NewGraf.Text & ";"
                                    End If

                                    If NewGraf.Visible = True Then
                                        'Borra las columna del grid datos y la serie de datos de todas las graficas que existan.
                                        Eliminar_Series_GridDatos(NewGraf)
                                    End If

                                End If
                            Catch ex As Exception

                            End Try

                        Next
                    Catch ex As Exception

                    End Try
                Next

                Dim lst As SortedList = EstacionMMB03(j).lstSeries
                ' The loop walks backwards so that RemoveAt does not shift entries not yet
                ' visited. It drops any recorded series whose tree node no longer exists.
                For i = lst.Keys.Count - 1 To 0 Step -1
                    If advEstaciones.Nodes.Find(lst.Keys(i), True).Length = 0 Then
                        EstacionMMB03(j).lstSeries.RemoveAt(i)
                    End If
                Next

                If CerrarGraficos <> "" Then
                    ' MDI children are closed from the last index down, because closing a form
                    ' removes it from MdiChildren and shifts the later indexes.
                    For i = Me.MdiChildren.Count - 1 To 0 Step -1
                        If InStr(CerrarGraficos, ";" & Me.MdiChildren(i).Text & ";") > 0 Then
                            Me.MdiChildren(i).Close()
                        End If
                    Next
                End If

                ' A window stays open only if one of its series has points. Windows whose title
                ' contains "Profundidad" are read as depth charts, and those whose Name contains
                ' "Graf_XY" as XY/polar charts. A child matching neither test keeps CerrarGrafico
                ' True and is closed as well.
                For i = Me.MdiChildren.Count - 1 To 0 Step -1 'Cerramos graficos sin series.
                    Dim CerrarGrafico As Boolean = True
                    If InStr(Me.MdiChildren(i).Text, "Profundidad") > 0 Then
                        For k = 0 To CType(Me.MdiChildren(i), frmGraf_Profundidad).Chart1.Series.Count - 1
                            If CType(Me.MdiChildren(i), frmGraf_Profundidad).Chart1.Series(k).Points.Count > 0 Then
                                CerrarGrafico = False
                                Exit For
                            End If
                        Next
                    ElseIf InStr(Me.MdiChildren(i).Name, "Graf_XY") > 0 Then
                        For k = 0 To CType(Me.MdiChildren(i), frmGraf_XY_Polar).Chart1.Series.Count - 1
                            If CType(Me.MdiChildren(i), frmGraf_XY_Polar).Chart1.Series(k).Points.Count > 0 Then
                                CerrarGrafico = False
                                Exit For
                            End If
                        Next
                    End If

                    If CerrarGrafico = True Then
                        Me.MdiChildren(i).Close()
                    End If
                Next
            Next

            ' The bar is shown at 99 for a quarter second, blocking the calling thread, before it
            ' is completed.
            FuncionDeDelegado_ProgressBar(99)
            Thread.Sleep(250)
            FuncionDeDelegado_ProgressBar(100)

            ' The message appears only when the comparison routine, the instantaneous routine and
            ' the per-station loop all drew nothing during this run.
            If Not mvarAlgoActualizadoEn_GrafComparativas And Not mvarAlgoActualizadoEn_GrafInstantaneas And Not mvarAlgoActualizadoEn_Graficas Then
                MsgBoxOni("No ha seleccionado nada para graficar.", vbInformation, vbOKCancel, "")
            End If

        Catch ex As Exception
            FuncionDeDelegado_ProgressBar(100)
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try

    End Sub

    '****************************************************************************
    'FUNCION:       Actualizar_Graficos_Activos_Comparativa
    '****************************************************************************
    ''' <summary>
    ''' Draws the checked channels of the " Compartiva general boyas" branch (node "-1"): one window
    ''' per sensor and channel, with one series per station (and depth) read from its sensor table.
    ''' </summary>
    Private Sub Actualizar_Graficos_Activos_Comparativa(Optional ByVal NombreNodo As String = "")

        ' Errors are reported here and not passed on, so the caller's per-station refresh still
        ' runs after a failed comparison.
        Try
            ' A targeted refresh outside the "-1_" branch is not this routine's job. The routine
            ' also needs the station array, because units, channels and series come from it.
            If NombreNodo <> "" AndAlso Not NombreNodo.StartsWith("-1_") Then Exit Sub
            If IsNothing(EstacionMMB03) Then Exit Sub
            Dim Rama() As DevComponents.AdvTree.Node = advEstaciones.Nodes.Find("-1", True)
            If Rama.Length = 0 Then Exit Sub

            For Each NodoSensor As DevComponents.AdvTree.Node In Rama(0).Nodes
                ' The sensor node's trimmed text must be an exact CTE_SENSORES name. Any other
                ' text makes Enum.Parse throw, and the handler below reports it.
                Dim Sensor As CTE_SENSORES = [Enum].Parse(GetType(CTE_SENSORES), NodoSensor.Text.Trim)
                Dim CodigoSensor As String = Sensor.ToString

                'ADCP y CTD cuelgan los canales de cada capa; OLAS y METEO del propio sensor.
                Dim NodosCanal As New List(Of DevComponents.AdvTree.Node)
                ' Channel nodes are gathered one level lower when a child has children of its own,
                ' as with the layer nodes of ADCP and CTD. Leaf children are taken as channels
                ' directly.
                For Each NodoHijo As DevComponents.AdvTree.Node In NodoSensor.Nodes
                    If NodoHijo.Nodes.Count > 0 Then
                        For Each NodoCanal As DevComponents.AdvTree.Node In NodoHijo.Nodes
                            NodosCanal.Add(NodoCanal)
                        Next
                    Else
                        NodosCanal.Add(NodoHijo)
                    End If
                Next

                'Una ventana por canal reúne todas las capas: sólo se cierra si no queda ninguna capa marcada
                Dim TitulosMarcados As New List(Of String)
                For Each NodoCanal In NodosCanal
                    If NodoCanal.Checked Then TitulosMarcados.Add(NodoCanal.Text)
                Next

                For Each NodoCanal In NodosCanal
                    ' When a node is named, only that channel node is redrawn or closed. An empty
                    ' name processes every channel of the branch.
                    If NombreNodo <> "" And NombreNodo <> NodoCanal.Name Then Continue For
                    Dim TituloNuevoGrafico As String = Rama(0).Text & " -  Sensor " & CodigoSensor & ": " & NodoCanal.Text
                    If Not NodoCanal.Checked Then
                        ' Several layer nodes can share the same channel text, and therefore the
                        ' same window title. An unchecked layer closes the window only when no
                        ' layer with that text is still checked.
                        If TitulosMarcados.Contains(NodoCanal.Text) Then Continue For
                        'Canal desmarcado: se cierra su ventana de comparación si estaba abierta
                        Dim GrafAbierto As Form = Crear_Formulario(-1, TituloNuevoGrafico, TIPO_GRAFICO.Cartesiano)
                        If Not IsNothing(GrafAbierto) Then GrafAbierto.Close()
                        Continue For
                    End If

                    'Nombre del nodo: -1_<sensor>_<profundidad>_<canal>
                    Dim Partes() As String = Split(NodoCanal.Name, "_", 4)
                    Dim Parametro As Integer = -1
                    Dim Campo As String = ""
                    ' The channel code is looked up in the first station's channel table: Key
                    ' gives the parameter number, Value(0) the code and Value(2) the SQL column
                    ' expression. If the code matches more than once, the last match wins, and no
                    ' match skips the channel.
                    For Each Canal As DictionaryEntry In EstacionMMB03(0).lstCanales(Sensor)
                        If Canal.Value(0) = Partes(3) Then
                            Parametro = CInt(Canal.Key)
                            ' The "xxxxxxx" marker is replaced by conductivity corrected to 25 °C
                            ' at 2 % per degree, rounded to 4 decimals. For example, conductivity
                            ' 50 at 20 °C gives 50 / 0.9 = 55.5556.
                            Campo = Canal.Value(2).Replace("xxxxxxx", "ROUND(conductividadCTD / (1 + 0.02 * (temperaturaCTD - 25)), 4)")
                        End If
                    Next
                    If Parametro = -1 Then Continue For

                    Dim TipoGrafico As TIPO_GRAFICO = TIPO_GRAFICO.Cartesiano
                    ' These channel codes are drawn polar unless the cartesian-direction checkbox
                    ' is ticked.
                    If {"dir", "dirmed", "dismed", "dirviento", "dirrafviento"}.Contains(Partes(3)) And chkDireccionCartesiana.Checked = False Then
                        TipoGrafico = TIPO_GRAFICO.Polar
                    End If
                    Dim ConCapas As Boolean = (Sensor = CTE_SENSORES.ADCP Or Sensor = CTE_SENSORES.CTD)
                    ' Only ADCP and CTD filter by depth. The depth comes from the node name, and a
                    ' non-numeric part makes CDec throw into the handler.
                    Dim ProfundidadSensor As Decimal = If(ConCapas, CDec(Partes(2)), 0)
                    Dim UnidadMedida As String = EstacionMMB03(0).lstConfig(Sensor).Unidades(Parametro)

                    For k As Integer = 0 To EstacionMMB03.Length - 1
                        ' Table and column names are built from the sensor code, so ADCP reads
                        ' ADCP_datos ordered by datetimeADCP. The station, the date range and the
                        ' depth are passed as parameters, and @prof is always supplied even when
                        ' the query does not use it.
                        Dim strSQL As String = "SELECT datetime" & CodigoSensor & " AS FechaHora, " & Campo & " AS Valor FROM " & CodigoSensor & "_datos WHERE idMMB03 = @id AND datetime" & CodigoSensor & " BETWEEN @fecha1 AND @fecha2"
                        If ConCapas Then strSQL &= " AND profundidad" & CodigoSensor & " = @prof"
                        strSQL &= " ORDER BY datetime" & CodigoSensor

                        Dim dtDatos As New DataTable
                        ' The Using block disposes of the connection once the adapter has filled
                        ' the table, and the adapter opens and closes the connection itself.
                        Using conexionSQL As New MySql.Data.MySqlClient.MySqlConnection(RUTA)
                            Dim comando As New MySql.Data.MySqlClient.MySqlCommand(strSQL, conexionSQL)
                            comando.Parameters.AddWithValue("@id", EstacionMMB03(k).MMB03_ID)
                            comando.Parameters.AddWithValue("@fecha1", mvarFechaIni)
                            comando.Parameters.AddWithValue("@fecha2", mvarFechaFin)
                            comando.Parameters.AddWithValue("@prof", ProfundidadSensor)
                            Dim adaptador As New MySql.Data.MySqlClient.MySqlDataAdapter(comando)
                            adaptador.Fill(dtDatos)
                        End Using
                        ' A station with no rows in the range adds no series, and no window is
                        ' created for it.
                        If dtDatos.Rows.Count = 0 Then Continue For

                        Dim VecX(dtDatos.Rows.Count - 1) As Date
                        Dim VecY(dtDatos.Rows.Count - 1) As Double
                        For r As Integer = 0 To dtDatos.Rows.Count - 1
                            VecX(r) = CDate(dtDatos.Rows(r)("FechaHora"))
                            ' Database nulls become CTE_NULL, so that the null marker reaches
                            ' Mostrar_Datos_Serie in place of a missing value.
                            VecY(r) = If(IsDBNull(dtDatos.Rows(r)("Valor")), CTE_NULL, CDbl(dtDatos.Rows(r)("Valor")))
                        Next

                        ' Series are named by station alias, with the depth appended for layered
                        ' sensors. Every station of a channel therefore shares one window titled
                        ' after the branch and channel.
                        Dim NombreSerie As String = EstacionMMB03(k).MMB03_Alias
                        If ConCapas Then NombreSerie &= " (" & CorreccionDecimal(ProfundidadSensor.ToString) & " m.)"

                        ' The window is requested per station with that station's id, sensor,
                        ' parameter number and depth, while the shared title keeps all stations in
                        ' one window.
                        Dim NewGraf As frmGraf_XY_Polar = Crear_Formulario(k, TituloNuevoGrafico, TipoGrafico, EstacionMMB03(k).MMB03_ID, Sensor, Parametro, ProfundidadSensor)
                        If Not IsNothing(NewGraf) Then
                            mvarAlgoActualizadoEn_GrafComparativas = True
                            ' Each station's series is passed as a first-added series with depth
                            ' id 0, and its result is not checked or recorded in any station's
                            ' lstSeries.
                            Mostrar_Datos_Serie(NewGraf, TipoGrafico, NombreSerie, NodoCanal.Text & " (" & UnidadMedida & ")", VecX, VecY, True, 0, False)
                        End If
                    Next
                Next
            Next

        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try

    End Sub

#End Region

End Class
