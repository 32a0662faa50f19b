' Formats the results grid and builds its column group headers. Formatear_SuperGrid walks every
' column, labels it from its name, and sets the Existe_* flags for each sensor family it finds.
' GetIl_InfoSensores_Header then reads those flags to nest one group header per family under a
' single root header. The flags are shared state, so the header builders must run only after the
' column loop. The ADCP header queries the database for the depth range to find the first and last
' bin columns.
Imports DevComponents.DotNetBar.SuperGrid
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Partial Public Class frmSuperGridResultados

    Inherits DevComponents.DotNetBar.Metro.MetroForm

    Private Sub Formatear_SuperGrid()
        'http://docs.devcomponents.com/dotnetbarwin/supergrid.html
        'http://docs.devcomponents.com/dotnetbarwin/enumsandstructures.html
        'http://docs.devcomponents.com/dotnetbarwin/supergrid.html
        Try
            Inicializar_SuperGrid()

            With superGridControl1.PrimaryGrid
                Dim col
                For Each col In .Columns
                    ' InStr matches a substring anywhere in the name, so any column containing the
                    ' token counts. These lines only ever set the flags to True, never back to
                    ' False.
                    If InStr(col.name, "MMB03") > 0 Then Existe_MMB03 = True
                    If InStr(col.name, "ADCP") > 0 Then Existe_ADCP = True
                    If InStr(col.name, "CTD") > 0 Then Existe_CTD = True
                    If InStr(col.name, "OLAS") > 0 Then Existe_OLAS = True
                    If InStr(col.name, "METEO") > 0 Then Existe_METEO = True

                    'Profundidad
                    If InStr(col.name, "ADCP") > 0 And InStr(col.name, "datetime") = 0 Then
                        ' Strips the family prefix and measurement tokens to leave the depth text.
                        ' "velz" is removed before "vel"; reversing that would leave a stray "z".
                        ' Example: "ADCPvel0012.50" becomes "0012.50", formats to "12.50", and the
                        ' caption reads "Prof =12.50 m.". Non-numeric leftovers are shown as they
                        ' are.
                        Dim strProf As String = (col.name.replace("ADCP", "")).replace("velz", "").replace("vel", "").replace("dir", "").replace("amp", "").replace("cor", "").replace("B1", "").replace("B2", "").replace("B3", "")
                        ' FormatNumber uses the current culture, so a comma decimal separator is
                        ' swapped for a dot. With grouping off and two decimals, 12.5 becomes
                        ' "12.50".
                        If IsNumeric(strProf) Then strProf = FormatNumber(CDec(ModConstantes.CorreccionDecimal(strProf)), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                        SetColumnTw(.Columns, col.name, "Prof =" & strProf & " m.", 95)
                    End If

                    If InStr(col.name, "CTD") > 0 And InStr(col.name, "datetime") = 0 Then
                        ' Same depth extraction for CTD columns. Example: "CTDtemp5" leaves "5",
                        ' giving "Nivel: 5.00 m.".
                        Dim strProf As String = (col.name.replace("CTD", "")).replace("temp", "").replace("con", "").replace("pres", "").replace("oxi", "").replace("sal", "").replace("vel", "")
                        If IsNumeric(strProf) Then strProf = FormatNumber(CDec(ModConstantes.CorreccionDecimal(strProf)), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                        SetColumnTw(.Columns, col.name, "Nivel: " & strProf & " m.", 95)
                    End If

                    ' Exact-name captions for wave columns at width 115. The latitude and
                    ' longitude columns are relabelled only when CTE_VERSION_ACTUAL_DATOS is 1.
                    Select Case col.name
                        Case "OLASnumolas"
                            SetColumnTw(.Columns, col.Name, "Nº Olas", 115)
                        Case "OLASaltsig"
                            SetColumnTw(.Columns, col.Name, "Altura sig. (1/3) (m)", 115)
                        Case "OLASaltsig10"
                            SetColumnTw(.Columns, col.Name, "Altura sig. (1/10) (m)", 115)
                        Case "OLASaltmax"
                            SetColumnTw(.Columns, col.Name, "Altura máxima (m)", 115)
                        Case "OLASaltpro"
                            SetColumnTw(.Columns, col.Name, "Altura media (m)", 115)
                        Case "OLASper3"
                            SetColumnTw(.Columns, col.Name, "Periodo (1/3) (s)", 115)
                        Case "OLASper10"
                            SetColumnTw(.Columns, col.Name, "Periodo (1/10) (s)", 115)
                        Case "OLASperpro"
                            SetColumnTw(.Columns, col.Name, "Periodo medio (s)", 115)
                        Case "OLASpermax"
                            SetColumnTw(.Columns, col.Name, "Periodo máximo (s)", 115)
                        Case "OLASperpico"
                            SetColumnTw(.Columns, col.Name, "Periodo pico (s)", 115)
                        Case "OLASdirmed"
                            SetColumnTw(.Columns, col.Name, "Dirección media (º)", 115)
                        Case "OLASdispmed"
                            SetColumnTw(.Columns, col.Name, "Dispersión media (º)", 115)
                        Case "MMB03lat"
                            If ModConstantes.CTE_VERSION_ACTUAL_DATOS = 1 Then SetColumnTw(.Columns, col.Name, "Latitud", 115)
                        Case "MMB03lon"
                            If ModConstantes.CTE_VERSION_ACTUAL_DATOS = 1 Then SetColumnTw(.Columns, col.Name, "Longitud", 115)
                    End Select

                    ' Meteorological captions use width 135, except mean wind speed, which gets
                    ' 175 to fit its longer text.
                    Dim lngWidth As Integer = 135
                    Select Case col.name
                        Case "METEOvelvimed"
                            SetColumnTw(.Columns, col.Name, "Velocidad Media del viento (kn)", 135 + 40)
                        Case "METEOdirvi"
                            SetColumnTw(.Columns, col.Name, "Dirección del viento (º)", lngWidth)
                        Case "METEOtempair"
                            SetColumnTw(.Columns, col.Name, "Temperatura del aire (ºC)", lngWidth)
                        Case "METEOhumrel"
                            SetColumnTw(.Columns, col.Name, "Humedad relativa (%HR)", lngWidth)
                        Case "METEOptoroc"
                            SetColumnTw(.Columns, col.Name, "Punto de rocío (ºC)", lngWidth)
                        Case "METEOpresair"
                            SetColumnTw(.Columns, col.Name, "Presión del aire (hPa)", lngWidth)
                    End Select

                Next

                ' The date column may be absent, so every change to it is guarded by the Nothing
                ' check. Sorting it descending lists the newest rows first.
                Dim col1 As GridColumn = .Columns("Fecha/Hora")
                With col1
                    If Not col1 Is Nothing Then
                        .HeaderText = "Fecha Hora"
                        .SortDirection = SortDirection.Descending
                        .Width = 120
                    End If
                End With
                'Creamos el Encabezado de las MM
                Dim MM_Header As ColumnGroupHeader
                ' Built after the loop because it depends on the Existe_* flags set above.
                MM_Header = GetIl_InfoSensores_Header(.Columns)
                .ColumnHeader.GroupHeaders.Add(MM_Header)
            End With

            ' Runs last, so the active configuration sees the final captions and headers.
            Actualizar_Configuracion_EnSuperGrid(mvarConfiguracionActiva)


        Catch ex As Exception
            ' Any failure stops formatting midway and reports only the exception message.
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the root "Información de Sensores" header. It adds a child group for each flagged
    ''' family in a fixed order: MMB03, ADCP, CTD, OLAS, METEO. Unflagged families get no child.
    ''' </summary>
    Private Overloads Function GetIl_InfoSensores_Header(ByVal columns As DevComponents.DotNetBar.SuperGrid.GridColumnCollection) As ColumnGroupHeader
        Dim il_InfoSensoresGroupHeader As ColumnGroupHeader
        il_InfoSensoresGroupHeader = New ColumnGroupHeader
        il_InfoSensoresGroupHeader.Name = "InfoSensores"
        il_InfoSensoresGroupHeader.HeaderText = "Información de Sensores"
        il_InfoSensoresGroupHeader.MinRowHeight = 36

        If Existe_MMB03 Then
            Dim MM_Header As ColumnGroupHeader
            MM_Header = GetAdd_MMB03_Header(columns)
            il_InfoSensoresGroupHeader.GroupHeaders.Add(MM_Header)

        End If
        If Existe_ADCP Then
            Dim MM_Header As ColumnGroupHeader
            MM_Header = GetAdd_ADCP_Header(columns)
            il_InfoSensoresGroupHeader.GroupHeaders.Add(MM_Header)

        End If

        If Existe_CTD Then
            Dim MM_Header As ColumnGroupHeader
            MM_Header = GetAdd_CTD_Header(columns)
            il_InfoSensoresGroupHeader.GroupHeaders.Add(MM_Header)

        End If

        If Existe_OLAS Then
            Dim MM_Header As ColumnGroupHeader
            MM_Header = GetAdd_OLAS_Header(columns)
            il_InfoSensoresGroupHeader.GroupHeaders.Add(MM_Header)
        End If

        If Existe_METEO Then
            Dim MM_Header As ColumnGroupHeader
            MM_Header = GetAdd_METEO_Header(columns)
            il_InfoSensoresGroupHeader.GroupHeaders.Add(MM_Header)

        End If

        Return il_InfoSensoresGroupHeader

    End Function

    ''' <summary>
    ''' The group spans display indexes from MMB03lat to MMB03lon. Both columns must exist, and any
    ''' columns between them are covered too.
    ''' </summary>
    Private Overloads Function GetAdd_MMB03_Header(ByVal columns As DevComponents.DotNetBar.SuperGrid.GridColumnCollection) As ColumnGroupHeader
        Dim MM_Header = New ColumnGroupHeader
        With MM_Header
            .MinRowHeight = 36
            .Name = "MMB03"
            .HeaderText = "MMB03"
            .StartDisplayIndex = columns.GetDisplayIndex(columns.Item("MMB03lat"))
            .EndDisplayIndex = columns.GetDisplayIndex(columns.Item("MMB03lon"))
        End With

        Return MM_Header

    End Function

    ''' <summary>
    ''' Builds the ADCP group and nests one sub-header per measurement, each spanning the bin
    ''' columns from shallowest to deepest depth.
    ''' </summary>
    Private Overloads Function GetAdd_ADCP_Header(ByVal columns As DevComponents.DotNetBar.SuperGrid.GridColumnCollection) As ColumnGroupHeader
        Dim MM_Header = New ColumnGroupHeader
        With MM_Header
            .Name = "ADCP"
            .HeaderText = "ADCP"
            .MinRowHeight = 36

            ' This fragment is pasted straight before the idMMB03 condition. It must therefore be
            ' empty or end with a connector for the SQL to stay valid.
            Dim whereProfundidad = Generar_Consulta_Profundidades_ADCP(CInt(mvarIdMMB03))

            ' CDec throws if the query returns non-numeric text, for example when no rows match.
            ' The Catch in Formatear_SuperGrid then reports it.
            Dim prof_bin_min = CDec(ejecutar_consulta_string("SELECT MIN(profundidadADCP ) FROM ADCP_datos  WHERE " & whereProfundidad & " idMMB03 = '" & mvarIdMMB03 & "'"))
            Dim prof_bin_max = CDec(ejecutar_consulta_string("SELECT MAX(profundidadADCP ) FROM ADCP_datos  WHERE " & whereProfundidad & " idMMB03 = '" & mvarIdMMB03 & "'"))

            ' Rebuilds the zero-padded depth suffix used in column names. Example: 2.5 formats as
            ' "2.50" and pads to eight characters as "00002.50", so the first column is
            ' "ADCPvel00002.50".
            Dim cm_str = FormatNumber(prof_bin_min, 2).ToString.PadLeft(8, "0"c).Replace(",", ".")
            Dim cx_str = FormatNumber(prof_bin_max, 2).ToString.PadLeft(8, "0"c).Replace(",", ".")

            ' Each array holds the column name at the minimum depth, the column name at the
            ' maximum depth, a group name, and the caption shown to the user.
            Dim Lcol_nombres_header As New List(Of IEnumerable(Of String))
            ' The vertical velocity group exists only in data version 1, matching the columns
            ' present for that version.
            If CTE_VERSION_ACTUAL_DATOS = 1 Then Lcol_nombres_header.Add(New String() {"ADCPvelz" & cm_str, "ADCPvelz" & cx_str, "ADCPvelz", "Velocidad vertical (m/s)"})
            Lcol_nombres_header.Add(New String() {"ADCPvel" & cm_str, "ADCPvel" & cx_str, "ADCPvel", "Velocidad (m/s)"})
            Lcol_nombres_header.Add(New String() {"ADCPdir" & cm_str, "ADCPdir" & cx_str, "ADCPdir", "Dirección (º)"})

            ' Amplitude and correlation groups, total and per beam, are added only for data
            ' version 1. Other versions get just the velocity and direction groups.
            If CTE_VERSION_ACTUAL_DATOS = 1 Then
                Lcol_nombres_header.Add(New String() {"ADCPamp" & cm_str, "ADCPamp" & cx_str, "ADCPamp", "Amplitud (dB)"})
                Lcol_nombres_header.Add(New String() {"ADCPampB1" & cm_str, "ADCPampB1" & cx_str, "ADCPampB1", "Amplitud Beam 1 (dB)"})
                Lcol_nombres_header.Add(New String() {"ADCPampB2" & cm_str, "ADCPampB2" & cx_str, "ADCPampB2", "Amplitud Beam 2 (dB)"})
                Lcol_nombres_header.Add(New String() {"ADCPampB3" & cm_str, "ADCPampB3" & cx_str, "ADCPampB3", "Amplitud Beam 3 (dB)"})
                Lcol_nombres_header.Add(New String() {"ADCPcor" & cm_str, "ADCPcor" & cx_str, "ADCPcor", "Correlación (%)"})
                Lcol_nombres_header.Add(New String() {"ADCPcorB1" & cm_str, "ADCPcorB1" & cx_str, "ADCPcorB1", "Correlación Beam 1 (%)"})
                Lcol_nombres_header.Add(New String() {"ADCPcorB2" & cm_str, "ADCPcorB2" & cx_str, "ADCPcorB2", "Correlación Beam 2 (%)"})
                Lcol_nombres_header.Add(New String() {"ADCPcorB3" & cm_str, "ADCPcorB3" & cx_str, "ADCPcorB3", "Correlación Beam 3 (%)"})
            End If

            Dim ADCP_GroupHeader As ColumnGroupHeader
            ' Sub-headers are added in list order, which sets their left-to-right order under the
            ' ADCP header.
            For i As Integer = 0 To Lcol_nombres_header.Count - 1
                ADCP_GroupHeader = Get_General_Header(columns, Lcol_nombres_header(i))
                .GroupHeaders.Add(ADCP_GroupHeader)
            Next

        End With

        Return MM_Header

    End Function

End Class
