' Restores and captures the station tree and window layout for Form1.
' Cargar_ListasConf_Desde_FicheroConfig reads a user-chosen .config file that is split into three
' sections by "##@*@##". Node states go into lstTreeViewPropiedades, open-form properties go into
' lstFormsPropiedades, and the date, sampling and hours controls are set directly. It then calls
' Establecer_Claves_Seleccionadas, which applies both lists back onto advEstaciones and reopens
' forms. Actualizar_lstClavesSeleccionada works the other way: it rebuilds lstTreeViewPropiedades
' from the live tree through the recursive Recorrer_Nodos so the current state can be saved.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.AdvTree
Imports DevComponents.Editors
Imports DevComponents.DotNetBar.SuperGrid
Imports System.Windows.Forms.DataVisualization.Charting
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports MySql.Data.MySqlClient
Imports System.IO


Partial Public Class Form1
    Inherits DevComponents.DotNetBar.Metro.MetroAppForm

#Region " Declaraciones "

#End Region

#Region " Cargar Listas Config Desde FicheroConfig "

    Public Sub Cargar_ListasConf_Desde_FicheroConfig()
        Try
            ' A failure to create the Configuracion folder is ignored; the dialog then opens in
            ' its default directory because InitialDirectory is only set when the folder exists.
            Try
                If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Configuracion") Then ' Si no existe la carpeta
                    Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Configuracion")
                End If
            Catch ex As Exception
            End Try
            Dim strArrayFichero() As String = {}
            Dim Fichero As OpenFileDialog = New OpenFileDialog()
            If Directory.Exists(My.Application.Info.DirectoryPath & "\Configuracion") Then
                Fichero.InitialDirectory = (My.Application.Info.DirectoryPath & "\Configuracion")
            End If
            Fichero.Filter = "config files (*.config)|*.config"
            Fichero.FilterIndex = 1
            Fichero.RestoreDirectory = True
            If Fichero.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Fichero.FileName = "" Then
                Else
                    ' The wait cursor set here is reset on every exit path below, including both
                    ' format rejections and the outer Catch.
                    Me.Cursor = Cursors.WaitCursor
                    Dim objLectorTxt As StreamReader
                    objLectorTxt = New StreamReader(Fichero.FileName)
                    Dim sCadena As String = objLectorTxt.ReadToEnd
                    objLectorTxt.Close()
                    ' The file must split into exactly three parts, which means exactly two
                    ' separators. A file with one or three separators is rejected before any list
                    ' is cleared.
                    If InStr(sCadena, "##@*@##") = 0 Then
                        Me.Cursor = Cursors.Default
                        MsgBoxOni("El fichero no tiene el formato correcto. No se puede continuar con la importación.", MsgBoxStyle.Critical, _
                                  MsgBoxStyle.OkCancel, "")
                        Exit Sub
                    Else 'tiene separador, pero ver si es el que buscamos
                        strArrayFichero = Split(sCadena, "##@*@##")
                        If strArrayFichero.Length <> 3 Then
                            Me.Cursor = Cursors.Default
                            MsgBoxOni("El fichero no tiene el formato correcto. No se puede continuar con la importación.", MsgBoxStyle.Critical, _
                                      MsgBoxStyle.OkCancel, "")
                            Exit Sub
                        End If
                    End If
                    Dim Cadena0 As String = strArrayFichero(0)
                    Dim Cadena1 As String = strArrayFichero(1)
                    Dim Cadena2 As String = strArrayFichero(2)

                    'Cadena0 (. . . . .Codigo

                    If Cadena0 <> "" Then
                        Dim Array0() As String = {}
                        Dim cdD As String = CorreccionDecimal(Cadena0)
                        If cdD = "" Then
                        Else
                            ' Each line is name#@#checked#@#expanded, and the two flags stay as
                            ' strings. Lines whose name is not a node of advEstaciones are
                            ' dropped, so stations missing from the tree leave no entry.
                            Dim strEstructura As String() = Split(cdD, vbNewLine)
                            lstTreeViewPropiedades.Clear()
                            For i = 0 To strEstructura.Length - 1
                                Array0 = Split(strEstructura(i), "#@#")
                                'Si esta la estacion
                                If Not IsNothing(advEstaciones.FindNodeByName(Array0(0))) Then
                                    ' A matching line with fewer than three fields fails on
                                    ' indexing and ends the whole import through the outer Catch.
                                    lstTreeViewPropiedades.Add(Array0(0), New String() {Array0(1), Array0(2)})
                                End If
                            Next
                            'mySettings.- guardamos la cadena treeview en mysettings
                            mvarMySettingsConfigTreeView = CorreccionDecimal(Cadena0)
                        End If
                    End If
                    If Cadena1 <> "" Then
                        Select Case Cadena1
                            Case Is <> ""
                                Dim ArrayFormsProp() As String = {}
                                ' Each form line carries eight fields: the key, two values later
                                ' passed to Crear_Formulario, X and Y of the location, width and
                                ' height packed into a Point, and a minimized flag. The numeric
                                ' text becomes Point coordinates by implicit conversion, so a
                                ' non-numeric field throws into the outer Catch.
                                Dim ArrayForms() As String = Split(Cadena1, vbNewLine)
                                lstFormsPropiedades.Clear()
                                For i = 0 To ArrayForms.Length - 1
                                    ArrayFormsProp = Split(ArrayForms(i), "#@#")
                                    lstFormsPropiedades.Add(ArrayFormsProp(0), New Object() {ArrayFormsProp(1), ArrayFormsProp(2), _
                                        New Point(ArrayFormsProp(3), ArrayFormsProp(4)), New Point(ArrayFormsProp(5), ArrayFormsProp(6)), ArrayFormsProp(7)})
                                Next
                            Case Else
                        End Select
                    End If
                    'Cadena2 (. . . Date Y Muestreo
                    If Cadena2 <> "" Then
                        Dim arrDateYMuestreo As String() = Split(Cadena2, "#@#")
                        ' A year of 1 in either date marks an unset range. Both pickers then take
                        ' the current time and chkAhora keeps its state; for example, a start year
                        ' field of "1" means fields 1 to 10 are never read.
                        If (arrDateYMuestreo(0) = 1 Or arrDateYMuestreo(5) = 1) Then
                            dtiFechaIni.Value = Now
                            dtiFechaFin.Value = Now
                        Else
                            'FECHA_INICIO 0="2016" 1="8" 2="16" 3="18" 4="27" .... FECHA_FIN 5="2016" 6="8" 7="16" 8="18" 9="27" 
                            dtiFechaIni.Value = New Date(CInt(arrDateYMuestreo(0)), CInt(arrDateYMuestreo(1)), CInt(arrDateYMuestreo(2)), CInt(arrDateYMuestreo(3)), CInt(arrDateYMuestreo(4)), 0)
                            ' Seconds are always set to 0, so a restored range has minute
                            ' precision, matching the HH:mm captions below.
                            dtiFechaFin.Value = New Date(CInt(arrDateYMuestreo(5)), CInt(arrDateYMuestreo(6)), CInt(arrDateYMuestreo(7)), CInt(arrDateYMuestreo(8)), CInt(arrDateYMuestreo(9)), 0)
                            'AHORA 10=true o false
                            chkAhora.Checked = CBool(arrDateYMuestreo(10))
                        End If
                        ' The captions are built from SG plus hours and minutes and reflect
                        ' whichever branch set the pickers.
                        btnFechaIni.Text = Format(dtiFechaIni.Value, SG & " HH:mm")
                        btnFechaFin.Text = Format(dtiFechaFin.Value, SG & " HH:mm")
                        'SEGUNDOS_MUESTREO 11
                        nudMuestreo.Value = CInt(arrDateYMuestreo(11))

                        ' Fields 11 and 12 are read in both branches, so this section needs at
                        ' least 13 fields even when the dates are unset.
                        sldHoras.Value = CInt(arrDateYMuestreo(12))

                    End If
                    'ESTABLECER LOS SELECCIONADOS--ASI ABRE ESPERANDO CARGAR LA SERIE DE DATOS SELECCIONADOS
                    Establecer_Claves_Seleccionadas()
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch exc As Exception
            Me.Cursor = Cursors.Default
            MsgBoxOni(exc.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

#End Region

#Region " Actualizar lstClavesSeleccionada"

    'BASE: Recorrer treeview y actualizar lstTreeViewPropiedades(Check , Expanded)
    'ACTUALIZAR ESTADOS EN lstTreeViewPropiedades Para grabarlos y tenerlos actualizados
    Public Sub Actualizar_lstClavesSeleccionada()
        Try
            ' Clearing first means nodes removed from the tree leave no stale entry. Only
            ' descendants of the first root node are recorded, not the root itself.
            lstTreeViewPropiedades.Clear()
            Recorrer_Nodos(advEstaciones.Nodes(0))
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

#End Region

#Region " Establecer_Claves_Seleccionadas "

    Private Sub Establecer_Claves_Seleccionadas()
        Dim myNode As Node()
        Try
            ' The flag stays True while nodes are checked, expanded and forms reopened. It is
            ' reset both at the end and in the Catch.
            mvarEstablecerClavesPorCodigo = True
            If Not IsNothing(advEstaciones.Nodes) AndAlso Not IsNothing(lstTreeViewPropiedades) Then
                For posC As Integer = 0 To lstTreeViewPropiedades.Count - 1
                    'si encuentra el nodo 
                    myNode = advEstaciones.Nodes.Find(lstTreeViewPropiedades.Keys(posC), True)
                    ' Values are either Boolean arrays from Recorrer_Nodos or string arrays from
                    ' the file; ToString followed by the comparison with True handles both alike.
                    ' Find searches all levels, and keys it cannot find are skipped.
                    If (lstTreeViewPropiedades.GetValueList.Item(posC)(0).ToString()) = True Then
                        If myNode.Length > 0 Then
                            myNode(0).Checked = True
                        End If
                    Else
                        If myNode.Length > 0 Then
                            myNode(0).Checked = False
                        End If
                    End If
                    If (lstTreeViewPropiedades.GetValueList.Item(posC)(1).ToString()) = True Then
                        If myNode.Length > 0 Then
                            myNode(0).Expand()
                        End If
                    Else
                        If myNode.Length > 0 Then
                            myNode(0).Collapse()
                        End If
                    End If
                Next
            End If

            If Not IsNothing(lstFormsPropiedades) Then
                ' Each entry is read late-bound as key and value. value(2) is the location,
                ' value(3) holds the width in X and the height in Y, and value(4) is the minimized
                ' flag.
                Dim en As IDictionaryEnumerator = lstFormsPropiedades.GetEnumerator()
                Dim pri As Object
                While en.MoveNext()
                    pri = en.Current
                    ' Only entries for which Existe_Formulario returns True are recreated, with -1
                    ' passed for the remaining Crear_Formulario arguments.
                    If Existe_Formulario(pri.key, Nothing) Then
                        Dim frm As Form = Crear_Formulario(pri.value(0), pri.key, pri.value(1), "", -1, -1, -1D)
                        frm.Location = pri.value(2)
                        frm.Width = pri.value(3).x
                        frm.Height = pri.value(3).y
                        If pri.value(4) = True Then frm.WindowState = FormWindowState.Minimized
                    End If
                End While
            End If
            mvarEstablecerClavesPorCodigo = False

        Catch ex As Exception
            mvarEstablecerClavesPorCodigo = False
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    Private Sub Recorrer_Nodos(objNode As Node)
        Try
            ' The walk is preorder: each child is stored under its name before its own children.
            ' An error shows a message and stops only that level's loop, and the caller's level
            ' continues.
            For Each ndH As Node In objNode.Nodes
                lstTreeViewPropiedades.Add(ndH.Name, New Boolean() {ndH.Checked, ndH.Expanded})
                Recorrer_Nodos(ndH)
            Next
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

#End Region

End Class
