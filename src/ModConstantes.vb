''' <summary>
''' Holds module-wide state and helpers for an MDI charting window set: version numbers, the current
''' user, theme colors, and sorted lists that track open chart windows and their saved geometry. The
''' helpers keep Form1's drop-down of open chart windows in the same order as lstFormsMDI. They save
''' and restore each child's location and size through lstFormsPropiedades, and drop a closing
''' chart's series from its station's series list. They also theme or reset control trees. Most
''' helpers catch exceptions and show them through ModMsgBox.MsgBoxOni instead of rethrowing.
''' </summary>
Module ModConstantes
    ''' <summary>
    ''' Fields declared without an As clause are typed Object, so these three are reassignable
    ''' variables, not constants like the lines that follow.
    ''' </summary>
    Public CTE_VERSION_SW = "6.6"
    Public CTE_VERSION_ACTUAL = 1
    Public CTE_VERSION_ACTUAL_DATOS = 2
    ''' <summary>
    ''' CTE_VERSION_ECUADOR and CTE_VERSION_AMPLIADA share the value 1, so a comparison against one
    ''' of them also matches the other.
    ''' </summary>
    Public Const CTE_VERSION_PERU = 0
    Public Const CTE_VERSION_ECUADOR = 1
    Public Const CTE_VERSION_AMPLIADA = 1
    Public Const CTE_VERSION_SBD = 2
    ''' <summary>
    ''' The logged-in user name and priority, shared by every form through this module.
    ''' </summary>
    Public mvarUsuarioActual As String = ""
    Public mvarPrioridadActual As Integer = 0
    Public CTE_STYLEMANAGER_UNIVERSO As New DevComponents.DotNetBar.StyleManager
    ''' <summary>
    ''' Captured once when the module initializes, so a later change of CurrentCulture is not
    ''' reflected here.
    ''' </summary>
    Public SG As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
    Public CTE_LLAVE As String = "<ENCRYPTION_KEY>"
    ''' <summary>
    ''' Stays Color.Empty until assigned. Generalizar_ForeColor and
    ''' Normalizar_TemaMetro_DataGridView read these two colors.
    ''' </summary>
    Public CTE_COLOR_UNIVERSO As System.Drawing.Color
    Public CTE_COLOR_UNIVERSO_CONTRASTE As System.Drawing.Color
    Public CTE_SUPER_USUARIO As String = "root"
    Public CTE_SUPER_USUARIO_PASS As String = "<SUPERUSER_PASSWORD>"
    Public lstTreeViewPropiedades As New SortedList
    ''' <summary>
    ''' Keyed by window title. Each value is an object array {station index, TIPO_GRAFICO, location,
    ''' size as Point (X = width, Y = height), minimized flag}, written by
    ''' Guardar_FormsMDI_Propiedades.
    ''' </summary>
    Public lstFormsPropiedades As New SortedList
    ''' <summary>
    ''' Has no New, so it stays Nothing until Incluir_FormsMDI_ListaDesplegable first assigns it.
    ''' </summary>
    Public lstFormsMDI As SortedList
    Public lstLimitesGraf As New SortedList
    Public CTE_RANGO_DIAS As Integer = 31
    Public CTE_NO_MOSTRAR_GRAFICAS_VACIAS As Boolean = True
    Public CTE_LIMITES_GRAFICAS_AUTOMATICOS As Boolean = False
    Public COLOR_AZUL_TELSAREX As Color = Color.FromArgb(0, 74, 108)
    Public COLOR_AZUL_TELSAREX_MEDIO As Color = Color.FromArgb(149, 181, 197)
    Public COLOR_AZUL_TELSAREX_CLARO As Color = Color.FromArgb(230, 236, 240)
    ''' <summary>
    ''' Automatico is 0 and Importado is 3. Imported chart windows are skipped by the series-removal
    ''' helper.
    ''' </summary>
    Public Enum TIPO_ESTADO
        Automatico
        Importado = 3
    End Enum
    ''' <summary>
    ''' Eliminar_Series_ListaSeries only handles Cartesiano and Profundidad, so a Polar value
    ''' removes nothing there.
    ''' </summary>
    Public Enum TIPO_GRAFICO
        Cartesiano
        Polar
        Profundidad
    End Enum
    ''' <summary>
    ''' Replaces the other separator with the culture's decimal one. "3.5" becomes "3,5" under a
    ''' comma culture, and "3,5" becomes "3.5" under a dot culture. Grouping separators get swapped
    ''' too: "1,234.5" becomes "1,234,5" under a comma culture.
    ''' </summary>
    Public Function CorreccionDecimal(Entrada As String) As String
        If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
            CorreccionDecimal = Entrada.Replace(".", ",")
        Else
            CorreccionDecimal = Entrada.Replace(",", ".")
        End If
    End Function
    ''' <summary>
    ''' Switches the status label and station panel between "Listo" and "Procesando...". If setting
    ''' them fails, it falls back to the ready state so the panel is not left disabled.
    ''' </summary>
    Public Sub Mostrar_Ready(frmIn As Form, Ready As Boolean)
        Try
            If Ready Then
                Form1.lblReady.Text = "Listo"
                Form1.lblReady.Symbol = Nothing
                Form1.advEstaciones.Enabled = True
            Else
                Form1.advEstaciones.Enabled = False
                Form1.lblReady.Text = "Procesando..."
                Form1.lblReady.Symbol = ChrW(&HF110)
            End If
        Catch ex As Exception
            Form1.lblReady.Text = "Listo"
            Form1.lblReady.Symbol = Nothing
            Form1.advEstaciones.Enabled = True
        End Try
        ' Refresh repaints immediately, so the busy text appears before long work on the UI thread
        ' continues.
        Form1.lblReady.Refresh()
        Form1.MetroStatusBar1.Refresh()
        Form1.Refresh()
    End Sub
    ''' <summary>
    ''' Walks the control tree recursively. Labels take the theme color. Text boxes and combo boxes
    ''' get focus highlighting only when a highlighter is passed. Buttons are left unchanged. An
    ''' exception stops the whole walk.
    ''' </summary>
    Public Sub Generalizar_ForeColor(ByVal frmin As Control, Optional HighlighterIn As DevComponents.DotNetBar.Validator.Highlighter = Nothing)
        Try
            For Each c As Object In frmin.Controls
                If TypeOf c Is DevComponents.DotNetBar.LabelX Then
                    Dim lbl As DevComponents.DotNetBar.LabelX
                    lbl = CType(c, DevComponents.DotNetBar.LabelX)
                    lbl.ForeColor = CTE_COLOR_UNIVERSO
                    ' The match is by Name alone, so any label on any form named like
                    ' Form1.lblInfo is turned red and cleared.
                    If lbl.Name = Form1.lblInfo.Name Then
                        lbl.ForeColor = Color.Red
                        lbl.Text = ""
                    End If
                ElseIf TypeOf c Is DevComponents.DotNetBar.ButtonX Then

                ElseIf TypeOf c Is DevComponents.DotNetBar.Controls.TextBoxX Then
                    If Not IsNothing(HighlighterIn) Then
                        Dim txt As DevComponents.DotNetBar.Controls.TextBoxX
                        txt = CType(c, DevComponents.DotNetBar.Controls.TextBoxX)
                        HighlighterIn.SetHighlightOnFocus(txt, True)
                    End If
                ElseIf TypeOf c Is DevComponents.DotNetBar.Controls.ComboBoxEx Then
                    If Not IsNothing(HighlighterIn) Then
                        Dim cbo As DevComponents.DotNetBar.Controls.ComboBoxEx
                        cbo = CType(c, DevComponents.DotNetBar.Controls.ComboBoxEx)
                        HighlighterIn.SetHighlightOnFocus(cbo, True)
                    End If
                End If
                ' A late-bound call on Object, so every child control is checked and containers
                ' are descended into.
                If c.haschildren Then
                    Generalizar_ForeColor(c, HighlighterIn)
                End If
            Next
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a button for a newly opened chart window. Imported windows and duplicates are skipped.
    ''' The title is added to lstFormsMDI, and the button is inserted at that title's sorted index
    ''' so the menu stays alphabetical. Example: with keys "A" and "C", adding "B" gives index 1.
    ''' </summary>
    Public Sub Incluir_FormsMDI_ListaDesplegable(NombreForm As String, TipoGrafico As TIPO_GRAFICO)
        Try
            ' Titles beginning with the 13-character prefix "  (Importado " are never listed.
            If Mid(NombreForm, 1, 13) = "  (Importado " Then Exit Sub
            Dim lstForms As New SortedList
            ' When the shared list exists, lstForms refers to it, so the Add below changes
            ' lstFormsMDI directly. Otherwise the new list is published at the assignment that
            ' follows.
            If Not IsNothing(lstFormsMDI) Then lstForms = lstFormsMDI
            Dim colBtns = Form1.btnListaFormsMDI
            If colBtns.SubItems.Contains(NombreForm) = True Then
                Exit Sub
            End If
            Dim btnNuevo As New DevComponents.DotNetBar.ButtonItem(NombreForm, NombreForm)
            btnNuevo.Tag = TipoGrafico
            AddHandler btnNuevo.Click, AddressOf Form1.Lista_Desplegable_FormsAbiertos_Click
            lstForms.Add(NombreForm, NombreForm)
            lstFormsMDI = lstForms
            Dim IndForm = lstForms.IndexOfKey(NombreForm)
            btnNuevo.BeginGroup = True
            ' The sorted index matches the menu position only while SubItems and lstFormsMDI hold
            ' the same titles in the same order.
            colBtns.SubItems.Insert(IndForm, btnNuevo)
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the window's button and its key from lstFormsMDI. Empty or unknown titles return
    ''' without changes.
    ''' </summary>
    Public Sub Eliminar_FormsMDI_ListaDesplegable(NombreForm As String)
        Try
            If NombreForm = "" Then Exit Sub
            Dim colBtns = Form1.btnListaFormsMDI
            If colBtns.SubItems.Contains(NombreForm) = False Then
                Exit Sub
            End If
            Dim obtn As DevComponents.DotNetBar.ButtonItem
            obtn = colBtns.SubItems.Item(NombreForm)

            colBtns.SubItems.Remove(obtn)
            lstFormsMDI.Remove(NombreForm)
            obtn.BeginGroup = True
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' Creates or replaces the saved geometry for a window title. An IndEst of -1 saves nothing.
    ''' Only a minimized flag is stored, so a maximized window is saved as not minimized.
    ''' </summary>
    Public Sub Guardar_FormsMDI_Propiedades(NombreForm As String, IndEst As Integer, TipoGrafico As TIPO_GRAFICO, LocIn As Point, TamIn As Point, MaxiIn As System.Windows.Forms.FormWindowState)
        Try
            If IndEst = -1 Then Exit Sub

            Dim minimizar As Boolean = False
            If MaxiIn = FormWindowState.Minimized Then minimizar = True
            Dim lstSubForms As New SortedList

            If Not IsNothing(lstFormsPropiedades) Then lstSubForms = lstFormsPropiedades
            ' IndexOfKey returns -1 for a new title, which selects Add. An existing title is
            ' overwritten in place.
            Dim i = lstSubForms.IndexOfKey(NombreForm)
            If i > -1 Then
                lstSubForms.SetByIndex(i, {IndEst, TipoGrafico, LocIn, TamIn, minimizar})
            Else
                lstSubForms.Add(NombreForm, {IndEst, TipoGrafico, LocIn, TamIn, minimizar})
            End If
            lstFormsPropiedades = lstSubForms
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub
    ''' <summary>
    ''' Restores geometry saved by Guardar_FormsMDI_Propiedades, matching on FormIn.Text. A title
    ''' that was never saved leaves the form unchanged. A minimized entry only minimizes, and
    ''' location and size are left as they are.
    ''' </summary>
    Public Sub Cargar_FormsMDI_Propiedades(ByRef FormIn As Form)
        Try
            Dim i = lstFormsPropiedades.IndexOfKey(FormIn.Text)
            If i > -1 Then
                ' Element 4 is the minimized flag, element 2 the location and element 3 the size.
                ' The array is read late-bound.
                If lstFormsPropiedades.GetValueList()(i)(4) = True Then
                    FormIn.WindowState = FormWindowState.Minimized
                Else
                    FormIn.WindowState = FormWindowState.Normal
                    FormIn.Location = lstFormsPropiedades.GetValueList()(i)(2)
                    FormIn.Width = lstFormsPropiedades.GetValueList()(i)(3).x
                    FormIn.Height = lstFormsPropiedades.GetValueList()(i)(3).y
                End If
            End If
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub


    ''' <summary>
    ''' When a chart window closes, this removes its series from the station whose index is in the
    ''' form's Tag. A station series entry matches when value(0) is the window title and value(1) is
    ''' the name of one of the chart's series. Untitled and imported windows are skipped.
    ''' </summary>
    Public Sub Eliminar_Series_ListaSeries(FrmIn As Form, TipoGrafico As TIPO_GRAFICO)
        Try
            If TipoGrafico = TIPO_GRAFICO.Cartesiano Then
                If FrmIn.Text = "" Then Exit Sub
                If DirectCast(FrmIn, frmGraf_XY_Polar).mvarEstadoForm = TIPO_ESTADO.Importado Then Exit Sub
                Dim IndEst = CInt(FrmIn.Tag)
                Dim lstSeriesABorrar As New List(Of String)
                'Buscar en la estación la serie
                For Each srs As DataVisualization.Charting.Series In DirectCast(FrmIn, frmGraf_XY_Polar).Chart1.Series
                    If Not IsNothing(EstacionMMB03(IndEst).lstSeries) Then
                        For Each vble In EstacionMMB03(IndEst).lstSeries
                            If vble.value(0) = FrmIn.Text AndAlso vble.value(1) = srs.Name Then
                                lstSeriesABorrar.Add(vble.key)
                            End If
                        Next
                    End If
                Next

                'Borrar las series encontardas en la estación
                For Each strSerie In lstSeriesABorrar
                    EstacionMMB03(IndEst).lstSeries.Remove(strSerie)
                Next
            End If

            If TipoGrafico = TIPO_GRAFICO.Profundidad Then
                If FrmIn.Text = "" Then Exit Sub
                If DirectCast(FrmIn, frmGraf_Profundidad).mvarEstadoForm = TIPO_ESTADO.Importado Then Exit Sub
                Dim IndEst = CInt(FrmIn.Tag)
                Dim lstSeriesABorrar As New List(Of String)
                'Buscar en la estación la serie
                For Each srs As DataVisualization.Charting.Series In DirectCast(FrmIn, frmGraf_Profundidad).Chart1.Series
                    If Not IsNothing(EstacionMMB03(IndEst).lstSeries) Then
                        For Each vble In EstacionMMB03(IndEst).lstSeries
                            If vble.value(0) = FrmIn.Text AndAlso vble.value(1) = srs.Name Then
                                lstSeriesABorrar.Add(vble.key)
                            End If
                        Next
                    End If
                Next

                'Borrar las series encontardas en la estación
                For Each strSerie In lstSeriesABorrar
                    EstacionMMB03(IndEst).lstSeries.Remove(strSerie)
                Next
            End If
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a station button to btnMenu at the sorted position of its alias among all stations.
    ''' With aliases "Norte", "Sur" and "Este", "Norte" goes to index 1. The index counts every
    ''' station, not just the buttons already present.
    ''' </summary>
    Public Sub Incluir_Estaciones_SubMenu(NombreSubMenu As String, btnMenu As DevComponents.DotNetBar.ButtonItem, vbleTab As String)
        Try
            Dim btnNuevo As New DevComponents.DotNetBar.ButtonItem(NombreSubMenu, NombreSubMenu)
            ' The Tag carries vbleTab for Form1.SubMenu_Estaciones_Click.
            btnNuevo.Tag = vbleTab
            AddHandler btnNuevo.Click, AddressOf Form1.SubMenu_Estaciones_Click

            Dim lstAliasBtn As New SortedList
            If Not IsNothing(EstacionMMB03) Then
                For K = 0 To EstacionMMB03.Count - 1
                    lstAliasBtn.Add(EstacionMMB03(K).MMB03_Alias, EstacionMMB03(K).MMB03_ID)
                Next
            End If
            ' An alias that is not a station gives -1 here, and duplicate aliases make Add throw.
            ' Both failures reach the Catch.
            Dim IndForm = lstAliasBtn.IndexOfKey(NombreSubMenu)
            btnMenu.BeginGroup = True
            btnMenu.SubItems.Insert(IndForm, btnNuevo)
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Handles a child's size change by toggling between a near-full and an 840x520 layout and
    ''' remembering its bounds across minimizing. The ByRef points are the caller's storage for the
    ''' size and position to restore.
    ''' </summary>
    Public Sub Forms_SizeChanged(ByRef frmIn As Form, ByRef SizeAntesMinimizar As Point, ByRef PosAntesMinimizar As Point)
        Try
            ' Evaluates as (WindowState = Minimized) = False, which means the form is not
            ' minimized.
            If frmIn.WindowState = FormWindowState.Minimized = False Then
                frmIn.FormBorderStyle = FormBorderStyle.None

                ' Restore bounds 160 pixels wide and under 40 tall mean the form is coming back
                ' from the minimized strip, so the size and position saved before minimizing are
                ' reapplied.
                If frmIn.RestoreBounds.Width = 160 And frmIn.RestoreBounds.Height < 40 Then
                    frmIn.WindowState = FormWindowState.Normal
                    frmIn.Location = PosAntesMinimizar
                    frmIn.Size = SizeAntesMinimizar
                Else
                    Dim refPositionRestore = frmIn.Location

                    If frmIn.Location.Y <= 0 Or frmIn.Location.X <= 0 Then
                        refPositionRestore = New Point(5, 2)
                    End If
                    ' When the restore width is within 50 pixels of the parent width, the window
                    ' shrinks to 840x520. Otherwise it fills the parent. Example: with a
                    ' 1000-pixel parent, width 980 exceeds 950 and shrinks, while width 600
                    ' becomes 990 wide and (parent height - 50) tall at (5,2).
                    If frmIn.RestoreBounds.Width > (frmIn.Parent.Width - 50) Then
                        frmIn.WindowState = FormWindowState.Normal
                        frmIn.Location = refPositionRestore
                        frmIn.Size = New Point(840, 520)
                    Else
                        frmIn.WindowState = FormWindowState.Normal
                        frmIn.Location = New Point(5, 2)
                        frmIn.Size = New Point(frmIn.Parent.Width - 10, frmIn.Parent.Height - 50)
                    End If
                    frmIn.Activate()

                End If
            Else
                frmIn.FormBorderStyle = FormBorderStyle.Sizable
                ' Stored before anything else changes, so the next restore can return the window
                ' to where it was.
                SizeAntesMinimizar = New Point(frmIn.RestoreBounds.Width, frmIn.RestoreBounds.Height)
                PosAntesMinimizar = New Point(frmIn.RestoreBounds.X, frmIn.RestoreBounds.Y)
            End If

            ' The maximize and minimize boxes are hidden only while minimized.
            If frmIn.WindowState = FormWindowState.Minimized Then
                frmIn.MaximizeBox = False
                frmIn.MinimizeBox = False
            Else
                frmIn.MaximizeBox = True
                frmIn.MinimizeBox = True
            End If
        Catch ex As Exception
            frmIn.FormBorderStyle = FormBorderStyle.None
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try


    End Sub

    Private Function BuscarPosicionParaMinimizar() As Point
        Dim PosIn As Point

        Try
            For Each av As Form In Form1.MdiChildren
                If av.Size.Width = 160 Then
                    Dim PosMin = av.Location
                End If
            Next
        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

        Return PosIn
    End Function

    ''' <summary>
    ''' Recursively resets every control to system colors. It has no Try, so exceptions reach the
    ''' caller.
    ''' </summary>
    Public Sub ResetAllControlsBackColor(ByRef Ctrl As Control)
        Ctrl.BackColor = SystemColors.Control
        Ctrl.ForeColor = SystemColors.ControlText
        If Ctrl.HasChildren Then
            For Each c As Control In Ctrl.Controls
                ResetAllControlsBackColor(c)
            Next
        End If
    End Sub

    Public Sub Normalizar_TemaMetro_DataGridView(ByRef dgvIn As DevComponents.DotNetBar.Controls.DataGridViewX)
        Try
            dgvIn.BackgroundColor = CTE_COLOR_UNIVERSO_CONTRASTE
            dgvIn.GridColor = CTE_COLOR_UNIVERSO_CONTRASTE
            dgvIn.DefaultCellStyle.BackColor = CTE_COLOR_UNIVERSO_CONTRASTE
            dgvIn.DefaultCellStyle.SelectionBackColor = CTE_COLOR_UNIVERSO
            ' This tints Form1's StyleManager, which affects controls it styles beyond this grid.
            Form1.StyleManager1.ManagerColorTint = CTE_COLOR_UNIVERSO


        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

    ''' <summary>
    ''' Counts MDI children whose Name equals the design name of either chart form. Referencing
    ''' frmGraf_XY_Polar.Name goes through the VB default instance. Any exception returns 0.
    ''' </summary>
    Public Function Numero_Formulario_Graficos() As Integer
        Try
            Dim cantGraf As Integer = 0
            For Each av As Form In Form1.MdiChildren
                If StrComp(av.Name, frmGraf_XY_Polar.Name) = 0 Or StrComp(av.Name, frmGraf_Profundidad.Name) = 0 Then
                    cantGraf += 1
                End If
            Next
            Return cantGraf
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Writes a chart window's export in the format of the file's extension: .txt as collected, .msm
    ''' coded, .csv for Excel. Encoding.UTF8 writes a byte order mark, an existing file is overwritten
    ''' and another extension creates an empty file.
    ''' </summary>
    Public Sub Escribir_Fichero_Exportado(Ruta As String, recopTXT As String, recopMSM As String)
        Using writer As New IO.StreamWriter(Ruta, False, System.Text.Encoding.UTF8)
            Select Case UCase(IO.Path.GetExtension(Ruta))
                Case ".TXT"         '.TXT     Sin codificacion
                    writer.WriteLine(recopTXT)
                Case ".MSM"         '.MSM     Codificada
                    writer.WriteLine(recopMSM)
                Case ".CSV"         '.CSV     Excel
                    ' Tabs become commas and each CRLF gets a comma before it. "a<TAB>b<CRLF>c"
                    ' becomes "a,b,<CRLF>c", so every row except the last ends with a comma.
                    writer.WriteLine(recopTXT.Replace(Chr(9), ",").Replace(Chr(13) & Chr(10), "," & Chr(13) & Chr(10)))
            End Select
        End Using
    End Sub
End Module
