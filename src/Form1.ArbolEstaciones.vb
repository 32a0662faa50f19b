' Builds and drives the main form's station selection tree and the periodic reload timer.
' Actualizar_TreeView rebuilds the tree from EstacionMMB03 as station, sensor, layer, channel and
' statistic nodes, and encodes each node's path in its Name with underscores; the check, collapse
' and double-click handlers find nodes by those names. The check handlers pass a node's check
' state down one level and mirror it into lstTreeViewPropiedades as {checked, expanded}. While
' mvarEstablecerClavesPorCodigo is set, those handlers do nothing. The timer runs Actualizar_TODO
' and uses mvarHiloActualizarEnEjecucion and the lblTimerOn text as shared state that tells it
' whether to wait.
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree
Imports MySql.Data.MySqlClient


Imports System.Threading

Imports System.Reflection.Emit

Imports System.Data.OleDb

Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.AdvTree.Display
Imports GMap.NET.MapProviders
Imports GMap.NET
Imports GMap.NET.WindowsForms

Imports System.Reflection.MethodBase


Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm

#Region "Variables y objetos compartidos"

#Region "Formularios APP."

#End Region

#Region "Cursor"
#End Region

#Region "Controles compartidos."
#End Region

#Region "Permanentes"
#End Region

#End Region

#Region "Controles del formulario"
#End Region

#Region "ORDTAG"


#End Region


#Region "1.Actualizar el contenido de los controles: Conversión de tablas a recordset. (Estructuras del PLUG-IN.)"
#Region "1.4 ARBOLES PARA SELECCION DE CLAVES"

    ''' <summary>
    ''' Clears and rebuilds the whole tree inside BeginUpdate/EndUpdate, then reapplies the stored
    ''' selection. Names follow station_sensor_layer_channel_statistic. For example, station 2, ADCP
    ''' layer key 5 and channel code c give a channel node "2_ADCP_5.00_c" (or "5,00", depending on
    ''' the culture) with children "..._max", "_min", "_med" and "_mediana".
    ''' </summary>
    Public Sub Actualizar_TreeView()
        'actualiza el treeview del formulario principal. BOYA 1.2
        Dim ip As Integer
        Dim KeyNodoPadreEstacion As String
        ' Each of these arrays receives a Nodes.Find result, and the code always uses element 0,
        ' so node names must be unique across the tree for the right node to be picked.
        Dim NodosHijosEstacion() As Node
        Dim NodosHijosSensor() As Node
        Dim NodosHijosCapa() As Node
        Dim NodosHijosCanal() As Node
        Dim partecapaNodoCanal As String

        Try

            advEstaciones.BeginUpdate()
            KeyNodoPadreEstacion = ""
            partecapaNodoCanal = ""
            ip = 0
            ' Only the children of the first root are cleared. The build below adds stations to
            ' the first node named "NodoInicial", so such a node must exist or NodoEstacion(0)
            ' throws and the catch reports it.
            If advEstaciones.Nodes.Count > 0 Then
                'Vacío el contenido del nodo inicial:
                advEstaciones.DisposeNodes = True
                advEstaciones.Nodes(0).Dispose()
                advEstaciones.Nodes(0).Nodes.Clear()
            End If
            ' The j = -1 pass builds the comparative node from station 0's data (ip = 0). With
            ' three stations the station nodes are named "-1", "0", "1" and "2". With no stations,
            ' the j = -1 pass still reads index 0, so the exception goes to the catch.
            For j = -1 To EstacionMMB03.Length - 1 'Evitar que de un error por el límite superior de la matriz. (Si sólo son 10 componentes, 0 hasta 9)
                Dim NodoPadreEstacion As New Node()
                Dim NodoEstacion() As Node = advEstaciones.Nodes.Find("NodoInicial", True)
                KeyNodoPadreEstacion = CStr(j)
                NodoPadreEstacion.Name = KeyNodoPadreEstacion
                If j = -1 Then
                    NodoPadreEstacion.Text = " Compartiva general boyas"
                    ip = 0
                Else
                    ip = j
                    NodoPadreEstacion.Text = " " & EstacionMMB03(ip).MMB03_Alias
                End If
                NodoPadreEstacion.CheckBoxVisible = True
                NodoPadreEstacion.Style = _Style_advTree_Normal ' Style.   'Color de fondo
                NodoEstacion(0).Nodes.Add(NodoPadreEstacion)
                ' Station names are bare indices and every descendant adds "_" and more text, so
                ' this recursive Find returns the station just added.
                NodosHijosEstacion = advEstaciones.Nodes.Find(KeyNodoPadreEstacion, True)
                ' The station node stays without children. The message appears for every station
                ' when mvarControlBucle_ActualizarTreeview is -1, or only for the station with
                ' that index. Because ip is 0 in the j = -1 pass, an empty station 0 can be
                ' reported on both passes.
                If IsNothing(EstacionMMB03(ip).lstSensores) = True Then
                    If mvarControlBucle_ActualizarTreeview = -1 Or ip = mvarControlBucle_ActualizarTreeview Then MsgBoxOni("La base de datos de la estación:  '" & EstacionMMB03(ip).MMB03_Alias & "'  está vacía. No hay datos que mostrar.", vbInformation, vbOKCancel, "")
                Else
                    ' Walks every CTE_SENSORES value in declaration order. A sensor gets a node
                    ' only if the station's lstSensores has an entry for it.
                    For Each valorsensor In [Enum].GetValues(GetType(CTE_SENSORES)) 'Es CTE_SENSORES.PROPIEDADES O..OLAS ETC., TIPO - TIPO DE SENSOR.."valorsensor" ES UN OBJETO.
                        Dim keysensor As String = valorsensor.ToString ' y es un OBJETO («keysensor» es un campo de la tabla «lstSensores» siendo la clave de dicha lista. (Se establece como texto del nodo Hijo.)
                        Dim simboloprofundidad As String = ""
                        Dim simbolounidades As String = ""
                        ' Only ADCP and CTD get a depth prefix and a unit, which frame the layer
                        ' node text, for example " Nivel:  3.00 m." for a CTD layer. The other
                        ' sensors keep empty strings.
                        Select Case valorsensor 'El Objeto es el dato que marca el tipo de Valor
                            Case CTE_SENSORES.MMB03
                            Case CTE_SENSORES.ADCP
                                simboloprofundidad = " Celda de profundidad = "
                                simbolounidades = " m."
                            Case CTE_SENSORES.CTD
                                simboloprofundidad = " Nivel:  "
                                simbolounidades = " m."
                            Case CTE_SENSORES.OLAS
                            Case CTE_SENSORES.METEO
                        End Select
                        ' MMB03 is never shown as a sensor node, even when it has data.
                        If Not IsNothing(EstacionMMB03(ip).lstSensores.Item(valorsensor)) And valorsensor <> CTE_SENSORES.MMB03 Then
                            'Poner como padre = cada sensor, excepto PROPIEDADES (BATERIA y TEMPERATURA INTERNA...) PORQUE CADA UNO TIENE SUS PARAMETROS PROPIOS. Lo deja como lo está.
                            Dim NodoPadreSensor As New Node()
                            NodoPadreSensor.Name = KeyNodoPadreEstacion & "_" & keysensor
                            NodoPadreSensor.Text = " " & keysensor
                            NodoPadreSensor.CheckBoxVisible = True
                            NodoPadreSensor.Style = _Style_advTree_Normal
                            NodosHijosEstacion(0).Nodes.Add(NodoPadreSensor)

                            NodosHijosSensor = NodosHijosEstacion(0).Nodes.Find(NodoPadreSensor.Name, True)
                            If valorsensor = CTE_SENSORES.ADCP Or valorsensor = CTE_SENSORES.CTD Then
                                ' Only real stations get the CTD "Instantaneas" branch. The
                                ' comparative node shows CTD only by layer.
                                If valorsensor = CTE_SENSORES.CTD And j > -1 Then
                                    Dim NodoPadreSensorSubInstantanea As New Node()
                                    NodoPadreSensorSubInstantanea.Name = KeyNodoPadreEstacion & "_" & keysensor & "_Instantaneas"
                                    NodoPadreSensorSubInstantanea.Text = "Instantaneas CTD"
                                    NodoPadreSensorSubInstantanea.CheckBoxVisible = True
                                    NodoPadreSensorSubInstantanea.Style = _Style_advTree_Normal ' Style
                                    NodosHijosSensor(0).Nodes.Add(NodoPadreSensorSubInstantanea)
                                    NodosHijosCapa = NodosHijosEstacion(0).Nodes.Find(NodoPadreSensorSubInstantanea.Name, True)
                                    For Each keycanal In EstacionMMB03(ip).lstCanales.Item(valorsensor) 'Recorro la colección de canales dentro de la lista de SENSORES para CADA SENSOR (Item)
                                        Dim NodoCanal As New Node()
                                        ' The "_Instantanea_" part of the name matters: AfterCheck
                                        ' checks any child whose name contains "Instantanea", so
                                        ' these channels follow their parent's check without
                                        ' chkMarcarOperaciones.
                                        NodoCanal.Name = KeyNodoPadreEstacion & "_" & keysensor & "_Instantanea_" & keycanal.Value(0)
                                        NodoCanal.Text = " " & keycanal.Value(1)
                                        NodoCanal.CheckBoxVisible = True
                                        NodoCanal.Style = _Style_advTree_Normal ' Style
                                        NodosHijosCapa(0).Nodes.Add(NodoCanal)
                                    Next
                                End If

                                ' One node per key of the sensor's layer list. CDec then
                                ' FormatNumber with 2 decimals and no grouping gives a fixed form.
                                ' For example, a key of 12.5 becomes "12.50", or "12,50" under a
                                ' comma culture. That is why AfterCheck looks up both separators.
                                For CapasCTD = 0 To EstacionMMB03(ip).lstSensores.Item(valorsensor).Count - 1
                                    Dim NodoPadreCapa As New Node()

                                    'NODO PARA CADA CAPA.
                                    partecapaNodoCanal = FormatNumber(CDec(EstacionMMB03(ip).lstSensores.Item(valorsensor).keys(CapasCTD)), 2, True, False, False)
                                    NodoPadreCapa.Name = KeyNodoPadreEstacion & "_" & keysensor & "_" & partecapaNodoCanal
                                    NodoPadreCapa.Text = simboloprofundidad & partecapaNodoCanal & simbolounidades
                                    NodoPadreCapa.CheckBoxVisible = True
                                    NodoPadreCapa.Style = _Style_advTree_Normal

                                    NodosHijosSensor(0).Nodes.Add(NodoPadreCapa)
                                    NodosHijosCapa = NodosHijosEstacion(0).Nodes.Find(NodoPadreCapa.Name, True)

                                    ' Every channel of the sensor is repeated under each layer.
                                    ' The copies differ only by the layer segment of their names.
                                    For Each CanalCapa In EstacionMMB03(ip).lstCanales.Item(valorsensor)
                                        Dim NodoCanalCapa As New Node() ' Nodo hijo

                                        NodoCanalCapa.Name = KeyNodoPadreEstacion & "_" & keysensor & "_" & partecapaNodoCanal & "_" & CanalCapa.Value(0)
                                        NodoCanalCapa.Text = " " & CanalCapa.Value(1)
                                        NodoCanalCapa.CheckBoxVisible = True
                                        NodoCanalCapa.Style = _Style_advTree_Normal

                                        NodosHijosCapa(0).Nodes.Add(NodoCanalCapa)
                                        NodosHijosCanal = NodosHijosCapa(0).Nodes.Find(KeyNodoPadreEstacion & "_" & keysensor & "_" & partecapaNodoCanal & "_" & CanalCapa.Value(0), True)

                                        'Añado el valor de la clave del CTD_condesp (CAPA VIRTUAL) a la lista de keys para hacer el cambio de color que indique en el árbol de selección de claves que coincide con la capa virtual.
                                        Dim NodosKeyCapaVirtualCondesp() As Node = advEstaciones.Nodes.Find(KeyNodoPadreEstacion & "_CTD_" & partecapaNodoCanal & "_condesp", True)
                                        If NodosKeyCapaVirtualCondesp.Length > 0 Then
                                            NodosKeyCapaVirtualCondesp(0).Style = _Style_advTree_CapaVirtual
                                        End If

                                        'Añado valores estadísticos: (Máximo, mínimo, media, mediana...
                                        If j > -1 Then 'Para las boyas de cada estación.
                                            Dim NodoParamMax As New Node()
                                            NodoParamMax.Name = NodosHijosCanal(0).Name & "_max"
                                            NodoParamMax.Text = " Máximo"
                                            NodoParamMax.Style = _Style_advTree_Parametros
                                            NodoParamMax.CheckBoxVisible = True
                                            NodosHijosCanal(0).Nodes.Add(NodoParamMax)
                                            Dim NodoParamMin As New Node()
                                            NodoParamMin.Name = NodosHijosCanal(0).Name & "_min"
                                            NodoParamMin.Text = " Mínimo"
                                            NodoParamMin.Style = _Style_advTree_Parametros
                                            NodoParamMin.CheckBoxVisible = True
                                            NodosHijosCanal(0).Nodes.Add(NodoParamMin)
                                            Dim NodoParamMedia As New Node()
                                            NodoParamMedia.Name = NodosHijosCanal(0).Name & "_med"
                                            NodoParamMedia.Text = " Media"
                                            NodoParamMedia.Style = _Style_advTree_Parametros
                                            NodoParamMedia.CheckBoxVisible = True
                                            NodosHijosCanal(0).Nodes.Add(NodoParamMedia)
                                            Dim NodoParamMediana As New Node()
                                            NodoParamMediana.Name = NodosHijosCanal(0).Name & "_mediana"
                                            NodoParamMediana.Text = " Mediana"
                                            NodoParamMediana.Style = _Style_advTree_Parametros
                                            NodoParamMediana.CheckBoxVisible = True
                                            NodosHijosCanal(0).Nodes.Add(NodoParamMediana)
                                        End If
                                    Next
                                Next
                                ' The sensor branch starts collapsed after all its layers are
                                ' built.
                                NodosHijosSensor(0).Collapse()
                            Else
                                If Not IsNothing(EstacionMMB03(ip).lstSensores.Item(valorsensor)) Then
                                    'ENTRA AQUI PARA OLAS Y METEOROLOGIA
                                    partecapaNodoCanal = CorreccionDecimal("0")
                                    ' Waves and meteorology have no layer level, so channels hang
                                    ' directly under the sensor node. The CorreccionDecimal("0")
                                    ' segment keeps their names in the same
                                    ' station_sensor_layer_channel shape as the layered sensors.
                                    NodosHijosCapa = NodosHijosSensor

                                    For Each keycanal In EstacionMMB03(ip).lstCanales.Item(valorsensor)
                                        'NODO PARA CADA CANAL.

                                        Dim NodoPadre As New Node()
                                        NodoPadre.Name = KeyNodoPadreEstacion & "_" & keysensor & "_" & partecapaNodoCanal & "_" & keycanal.Value(0)
                                        NodoPadre.Text = " " & keycanal.Value(1)
                                        NodoPadre.CheckBoxVisible = True
                                        NodoPadre.Style = _Style_advTree_Normal
                                        NodosHijosCapa(0).Nodes.Add(NodoPadre)
                                        NodosHijosCanal = NodosHijosCapa(0).Nodes.Find(KeyNodoPadreEstacion & "_" & keysensor & "_" & partecapaNodoCanal & "_" & keycanal.Value(0), True)

                                        If j > -1 Then
                                            Dim NodoParamMax As New Node()
                                            NodoParamMax.Name = NodosHijosCanal(0).Name & "_max"
                                            NodoParamMax.Text = " Máximo"
                                            NodoParamMax.Style = _Style_advTree_Parametros
                                            NodoParamMax.CheckBoxVisible = True
                                            NodosHijosCanal(0).Nodes.Add(NodoParamMax)
                                            Dim NodoParamMin As New Node()
                                            NodoParamMin.Name = NodosHijosCanal(0).Name & "_min"
                                            NodoParamMin.Text = " Mínimo"
                                            NodoParamMin.Style = _Style_advTree_Parametros
                                            NodoParamMin.CheckBoxVisible = True
                                            NodosHijosCanal(0).Nodes.Add(NodoParamMin)
                                            Dim NodoParamMedia As New Node()
                                            NodoParamMedia.Name = NodosHijosCanal(0).Name & "_med"
                                            NodoParamMedia.Text = " Media"
                                            NodoParamMedia.Style = _Style_advTree_Parametros
                                            NodoParamMedia.CheckBoxVisible = True
                                            NodosHijosCanal(0).Nodes.Add(NodoParamMedia)
                                            Dim NodoParamMediana As New Node()
                                            NodoParamMediana.Name = NodosHijosCanal(0).Name & "_mediana"
                                            NodoParamMediana.Text = " Mediana"
                                            NodoParamMediana.Style = _Style_advTree_Parametros
                                            NodoParamMediana.CheckBoxVisible = True
                                            NodosHijosCanal(0).Nodes.Add(NodoParamMediana)
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            advEstaciones.EndUpdate()
            advEstaciones.Refresh()
            ' Runs after EndUpdate so the stored selection is applied to the finished tree. The
            ' second Refresh shows the checks it sets.
            Establecer_Claves_Seleccionadas()
            advEstaciones.Refresh()
        Catch ex As Exception
            ' Ends update mode so a partly built tree is still drawn and usable after an error.
            ' The nodes added before the failure stay in place.
            advEstaciones.EndUpdate()
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try

    End Sub
    ''' <summary>
    ''' Handles a check change on any node: the node is oparent, and only its direct children are
    ''' changed here. The result is written both to the tree and to lstTreeViewPropiedades, whose
    ''' value arrays hold checked at index 0 and expanded at index 1.
    ''' </summary>
    Private Sub advEstaciones_AfterCheck(ByVal sender As Object, e As AdvTreeCellEventArgs) Handles advEstaciones.AfterCheck
        'Consigo que se pueda seleccionar sólo un canal a la vez en el árbol de claves. Con el árbol creado transversalmente 
        'y la propiedad «oparent is nothing» consigo tener un checkbox con la instrucción: "node.singlecheck = true"
        'También permito seleccionar o deseleccionar el canal tanto seleccionando el nodo como dándole a la casilla de selección.
        Try
            ' Checks set from code while this flag is on are not propagated or recorded.
            If mvarEstablecerClavesPorCodigo Then Exit Sub
            Dim oparent As Node = e.Cell.Parent
            ' The wait cursor is shown only for the upper levels, where many children change. Both
            ' exit paths restore the default cursor.
            If oparent.Level <= 2 Then Cursor = Cursors.WaitCursor
            If oparent.Level = 1 And oparent.Expanded = False Then
                oparent.Expand()
            End If
            If oparent.Checked = True Then
                For b = 0 To oparent.Nodes.Count - 1
                    ' Children that have their own children, CTD instantaneous nodes and nodes of
                    ' the comparative branch (names containing "-1") are always checked with their
                    ' parent. Their stored entry is updated only if it already exists.
                    If oparent.Nodes(b).Nodes.Count <> 0 Or InStr(oparent.Nodes(b).Name, "Instantanea") > 0 Or InStr(oparent.Nodes(b).Name, "-1") > 0 Then
                        oparent.Nodes(b).Checked = True
                        If lstTreeViewPropiedades.IndexOfKey(oparent.Nodes(b).Name) > -1 Then lstTreeViewPropiedades.Values(lstTreeViewPropiedades.IndexOfKey(oparent.Nodes(b).Name))(0) = oparent.Checked
                    ElseIf chkMarcarOperaciones.Checked Then
                        oparent.Nodes(b).Checked = True
                        If lstTreeViewPropiedades.IndexOfKey(oparent.Nodes(b).Name) > -1 Then lstTreeViewPropiedades.Values(lstTreeViewPropiedades.IndexOfKey(oparent.Nodes(b).Name))(0) = True
                    End If
                Next
            Else
                ' Unchecking clears every direct child, whatever kind it is.
                For b = 0 To oparent.Nodes.Count - 1
                    oparent.Nodes(b).Checked = False
                    If lstTreeViewPropiedades.IndexOfKey(oparent.Nodes(b).Name) > -1 Then lstTreeViewPropiedades.Values(lstTreeViewPropiedades.IndexOfKey(oparent.Nodes(b).Name))(0) = False
                Next
            End If
            'Para cambiar el valor cuando sólo seleccionamos una clave y sus hijos:
            If Not IsNothing(lstTreeViewPropiedades) Then
                ' An existing entry gets the new check state. A new entry is added only when the
                ' list already has entries and the name is absent under both decimal separators.
                ' For example, "0_CTD_3,00" is not added if "0_CTD_3.00" is already stored.
                If lstTreeViewPropiedades.IndexOfKey(oparent.Name) > -1 AndAlso lstTreeViewPropiedades.Count > 0 Then
                    lstTreeViewPropiedades.Values(lstTreeViewPropiedades.IndexOfKey(oparent.Name))(0) = oparent.Checked
                ElseIf Not IsNothing(lstTreeViewPropiedades) Then
                    If lstTreeViewPropiedades.IndexOfKey(oparent.Name) = -1 AndAlso lstTreeViewPropiedades.Count > 0 Then
                        If lstTreeViewPropiedades.IndexOfKey(oparent.Name.Replace(",", ".")) = -1 And lstTreeViewPropiedades.IndexOfKey(oparent.Name.Replace(".", ",")) = -1 Then
                            lstTreeViewPropiedades.Add(oparent.Name, {oparent.Checked, oparent.Expanded})
                        End If
                    End If
                End If
            End If
            If oparent.Level <= 2 Then Cursor = Cursors.Default
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' Re-syncs the stored leaf nodes with the option. A leaf ends up checked only if its parent is
    ''' checked and the option is on. For example, turning the option off unchecks every stored
    ''' leaf, even under checked parents. Nodes not in lstTreeViewPropiedades are left alone.
    ''' </summary>
    Private Sub chkMarcarOperaciones_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarOperaciones.CheckedChanged 'Aquí es donde se activa el cambio.
        Dim noden As Node = Nothing
        For b = 0 To lstTreeViewPropiedades.Count - 1
            noden = advEstaciones.FindNodeByName(CType(lstTreeViewPropiedades.Keys(b), String))
            If IsNothing(noden) = False Then
                If noden.Nodes.Count = 0 Then
                    If IsNothing(noden.Parent) = False Then
                        If noden.Parent.Checked = True And chkMarcarOperaciones.Checked = True Then
                            noden.Checked = True
                        Else
                            noden.Checked = False
                        End If
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Handles both collapse and expand, so the stored selection is refreshed whenever a branch
    ''' opens or closes, except while the tree is being set from code.
    ''' </summary>
    Private Sub advEstaciones_AfterCollapse(sender As Object, e As AdvTreeNodeEventArgs) Handles advEstaciones.AfterCollapse, advEstaciones.AfterExpand
        If mvarEstablecerClavesPorCodigo = False Then
            Actualizar_lstClavesSeleccionada()
        End If
    End Sub
    ''' <summary>
    ''' Reacts only to nodes whose name contains "Resumen", none of which Actualizar_TreeView
    ''' creates. The station index is taken from the name's prefix.
    ''' </summary>
    Private Sub advEstaciones_DoubleClick(sender As Object, e As EventArgs) Handles advEstaciones.DoubleClick
        'abre formularios de propiedades al pulsar en ámbitos informativos de estaciones presentes en el selector de claves ojo.
        Try
            If InStr(sender.Selectednode.name, "Resumen") > 0 Then
                ' The text before the first "_" is the station index. For example, a name starting
                ' "3_" selects EstacionMMB03(3) through implicit conversion. A name without a
                ' numeric prefix throws and is reported by the catch.
                Dim IdEstacion As String = Mid(sender.Selectednode.name, 1, InStr(sender.SelectedNode.name, "_") - 1)
                Dim intEstacion As Integer = EstacionMMB03(IdEstacion).MMB03_ID
                Dim MMB03_Alias As String = EstacionMMB03(IdEstacion).MMB03_Alias

                'Compruebo si ya habia abierto otro formulario con la misma defincion para evitar duplicidad:
                For Each abierto In My.Application.OpenForms()
                    ' Duplicate detection depends on the summary form's caption matching this
                    ' exact text for the station alias.
                    If abierto.text = "Resumen informativo de la Estación: " & MMB03_Alias Then
                        abierto.activate()
                        Exit Sub
                    End If
                Next
                ' Opens the summary as an MDI child of this form and passes the station's
                ' MMB03_ID.
                Dim nuevIForm As New frmResumenInfo
                nuevIForm.MdiParent = Me
                nuevIForm.mvarIdMMB03 = intEstacion
                nuevIForm.Show()
            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, vbCritical, vbOKCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' A value of zero turns swOnOff off and leaves the interval unchanged. Any other value sets
    ''' the timer period.
    ''' </summary>
    Private Sub nudMuestreo_ValueChanged(sender As Object, e As EventArgs) Handles nudMuestreo.ValueChanged
        'cuando el valor del numerico del tiempo de muestreo sea CERO: hay que desactivar el timer.(parar el test) 
        If nudMuestreo.Value = 0 Then
            swOnOff.Value = False
            Exit Sub
        Else
            ' For example, 5 minutes gives 5 * 60 * 1000 = 300000 ms. Interval is an Integer, so
            ' values above about 35791 minutes do not fit.
            tmrRecargar.Interval = nudMuestreo.Value * 60 * 1000 ' minutos * 60 segundos/minuto * 1000 milesimas de segundo / segundo)
        End If
    End Sub
    ''' <summary>
    ''' Each tick either waits for a reload still marked as running or runs a reload now. The reload
    ''' is synchronous and the timer is stopped while it runs, so ticks do not pile up.
    ''' </summary>
    Private Sub tmrRecargar_Tick(sender As Object, e As EventArgs) Handles tmrRecargar.Tick
        Try
            ' The flag is checked against the stamp in lblTimerOn written at the end of the last
            ' reload. A stamp that cannot be read, one older than the sampling period, or a thread
            ' that is no longer alive all clear the flag.
            If mvarHiloActualizarEnEjecucion = True Then 'Si no ha acabado el hilo (o no sabe si ha acabado) lo comprueba para ver si vale la pena quedarse esperando..
                Try
                    Dim tActHilo() As String
                    tActHilo = Split(lblTimerOn.Text, ": ")
                    ' Reads the "dd-MM-yyyy HH:mm" text after ": " by fixed positions: day 0–1,
                    ' month 3–4, year 6–9, hour 11–12 and minute 14–15.
                    Dim fecha As New Date(CInt(tActHilo(1).Substring(6, 4)), CInt(tActHilo(1).Substring(3, 2)), CInt(tActHilo(1).Substring(0, 2)), CInt(tActHilo(1).Substring(11, 2)), CInt(tActHilo(1).Substring(14, 2)), 0)
                    ' For example, with a 10-minute period and a stamp at 14:05, the flag counts
                    ' as stale from 14:15 onward.
                    If Now > fecha.AddMinutes(nudMuestreo.Value) Then
                        mvarHiloActualizarEnEjecucion = False 'Si se sabe que no es correcta la variable de control de espera...
                    End If
                Catch
                    mvarHiloActualizarEnEjecucion = False 'Si se sabe que no es correcta la variable de control de espera...
                End Try
                ' If HiloActualizar is Nothing, this throws, and the outer catch clears the flag
                ' and re-enables the timer.
                If HiloActualizar.IsAlive = False Then mvarHiloActualizarEnEjecucion = False 'Si se sabe que no es correcta la variable de control de espera...
            End If
            ' A dot in the label means a previous tick already waited once, so at most one tick is
            ' skipped before a reload is forced.
            If InStr(lblTimerOn.Text, ".") > 0 Then mvarHiloActualizarEnEjecucion = False
            If mvarHiloActualizarEnEjecucion = True Then ' Si todavía está en el hilo de actualización fuera...
                ' Appending a dot keeps the date positions intact, so the next tick can still
                ' parse the stamp.
                lblTimerOn.Text = lblTimerOn.Text + "." 'Contador para que parezca que pasa algo en la interfaz
            Else
                ' The flag is raised and the timer disabled before the reload, and both are
                ' restored afterward, so the next tick sees a clear state.
                mvarHiloActualizarEnEjecucion = True
                tmrRecargar.Enabled = False
                lblTimerOn.SymbolColor = Color.Red
                Refresh()
                Actualizar_TODO(False) 'Recarga datos=false.
                mvarHiloActualizarEnEjecucion = False
                tmrRecargar.Enabled = True
                lblTimerOn.SymbolColor = Color.Yellow
                ' The new stamp replaces the label text, which removes any waiting dots, and
                ' becomes the reference time for the next tick's staleness check.
                lblTimerOn.Text = " Última revisión: " & Format(Now, "dd-MM-yyyy HH:mm")
                lblTimerOn.Refresh()
                lblFechaHora.Refresh()
            End If
        Catch ex As Exception
            ' On any error the timer is re-enabled and the flag cleared without a message, so
            ' reloads resume on the next tick.
            tmrRecargar.Enabled = True
            lblTimerOn.SymbolColor = Color.Yellow
            mvarHiloActualizarEnEjecucion = False
        End Try
    End Sub

#End Region
#End Region

End Class
