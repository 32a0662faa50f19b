' Builds and runs MySQL SELECT statements that lay sensor readings out as one row per timestamp of
' ztbl_tmp_local, one column per variable, with each column filled by a correlated subquery on
' ddtt. Each CargarConsulta_DesdeBBDD_* builder writes its text into the ByRef ConGlobal for one
' family (ADCP, CTD, OLAS, METEO or MMB03 position), reading the station id from mvarIdMMB03 and,
' for several families, adding extra columns when CTE_VERSION_ACTUAL_DATOS is 1. Every builder
' leaves the text ending in ", " with no FROM clause. CargarDatos_Sensores relies on that shape:
' it strips the trailing comma, adds GROUP BY to each subquery and a FROM clause, then fills a
' DataTable, so a builder must run before it.
Imports MySql.Data.MySqlClient
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports DevComponents.DotNetBar
Imports System.Data.Common
Imports DevComponents.Editors
Imports DevComponents.AdvTree

Partial Public Class frmSuperGridResultados
    Inherits DevComponents.DotNetBar.Metro.MetroForm

#Region "Cargar Consultas para la carga de los datos"

    ''' <summary>
    ''' Result comes back only through ConGlobal: the Fecha/Hora column followed by ADCP columns
    ''' grouped by variable, each group holding one column per distinct depth in ascending order.
    ''' With 3 depths and CTE_VERSION_ACTUAL_DATOS = 1 there are 10 groups, so 30 columns after
    ''' Fecha/Hora; with any other version only velocity and direction remain, so 6.
    ''' </summary>
    Private Sub CargarConsulta_DesdeBBDD_ADCP(ByRef ConGlobal As String)
        Try
            Dim Profundidad As String = 0
            Dim NomColumna As String = ""
            Dim Tabla As DataTable = New DataTable()
            Tabla = Nothing
            Dim I As Integer
            Dim TablaParaInsertar As DataTable = New DataTable()

            ' If() turns a Nothing id into an empty string before escaping, and the escaped value
            ' goes inside the quoted literals of every subquery below.
            Dim IdMMB03Sql As String = MySqlHelper.EscapeString(If(mvarIdMMB03, ""))
            ' The returned text is placed directly between WHERE and the idMMB03 test of the depth
            ' query, so it must either be empty or end in a connector such as AND.
            Dim ConsultaBD As String = ModEstructura.Generar_Consulta_Profundidades_ADCP(mvarIdMMB03)
            Dim ConsultaBD2 As String = ModEstructura.Generar_Consulta_Profundidades_CTD(mvarIdMMB03)
            ' Common header shared by all builders; the date is formatted in SQL, and the
            ' lowercase "As" here matters later because CargarDatos_Sensores only rewrites ") AS"
            ' in uppercase.
            Dim CadConsulta As String = "SELECT " & "DATE_FORMAT(ztbl_tmp_local.ddtt,'%Y-%m-%d %H:%i:%s') As 'Fecha/Hora', "
            Dim ConsultaProfundidadesADCP As String
            ' DISTINCT with ORDER BY gives one row per depth in ascending order, which fixes the
            ' column order inside each group below.
            ConsultaProfundidadesADCP = "SELECT DISTINCT " & "profundidadADCP AS Prof " & "FROM ADCP_datos " & "WHERE " & ConsultaBD & " " & "idMMB03 ='" & IdMMB03Sql & "' " & "ORDER BY " & "profundidadADCP"

            Dim adapter As New MySqlDataAdapter
            ' The loops below read the Prof column of Tabla, so this call must leave Tabla holding
            ' that column; if Tabla stays Nothing, the first loop throws and the Catch ends the
            ' method.
            ObtenerTabla(ConsultaProfundidadesADCP, adapter, Tabla)

            ' ConGlobal is reset to the header here, so with no depths it holds only the
            ' Fecha/Hora column; an error raised before this line leaves the caller's value
            ' untouched.
            ConGlobal = CadConsulta
            ' The vertical velocity group is only emitted for data version 1.
            If CTE_VERSION_ACTUAL_DATOS = 1 Then
                For I = 0 To Tabla.Rows.Count - 1
                    ' FormatNumber keeps two decimals, a leading zero and no digit grouping, and
                    ' the comma is swapped for a dot, so 5 becomes "5.00" and 1234.5 becomes
                    ' "1234.50" instead of "1.234,50" under a comma-decimal culture.
                    Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                    NomColumna = "ADCPvelz" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                    ' The padded text names the column: depth 5 gives "ADCPvelz00005.00" and 12.5
                    ' gives "ADCPvelz00012.50", so names of one variable sort by depth as plain
                    ' strings.
                    NomColumna = "ADCPvelz" & Profundidad.PadLeft(8, "0")
                    ' Each subquery ties the row to the outer ddtt and to one depth; the formatted
                    ' text doubles as the literal compared with profundidadADCP, and the ") AS '"
                    ' sequence is the marker CargarDatos_Sensores later uses to insert GROUP BY.
                    ConGlobal = ConGlobal & "(SELECT velocidadzADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
                Next
            End If

            ' Horizontal velocity and direction groups are always emitted, whatever the data
            ' version.
            For I = 0 To Tabla.Rows.Count - 1
                Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                NomColumna = "ADCPvel" & Profundidad.PadLeft(8, "0")
                ConGlobal = ConGlobal & "(SELECT velocidadADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
            Next

            For I = 0 To Tabla.Rows.Count - 1
                Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                NomColumna = "ADCPdir" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                NomColumna = "ADCPdir" & Profundidad.PadLeft(8, "0")
                ConGlobal = ConGlobal & "(SELECT direccionADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
            Next

            ' Amplitude and correlation, overall and for beams 1 to 3, exist only in version 1
            ' data; each of the eight loops below adds one column per depth with the same naming
            ' scheme.
            If CTE_VERSION_ACTUAL_DATOS = 1 Then

                For I = 0 To Tabla.Rows.Count - 1
                    Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                    NomColumna = "ADCPamp" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                    NomColumna = "ADCPamp" & Profundidad.PadLeft(8, "0")
                    ConGlobal = ConGlobal & "(SELECT amplitudADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
                Next

                For I = 0 To Tabla.Rows.Count - 1
                    Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                    NomColumna = "ADCPampB1" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                    NomColumna = "ADCPampB1" & Profundidad.PadLeft(8, "0")
                    ConGlobal = ConGlobal & "(SELECT amplitudBeam1ADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
                Next

                For I = 0 To Tabla.Rows.Count - 1
                    Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                    NomColumna = "ADCPampB2" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                    NomColumna = "ADCPampB2" & Profundidad.PadLeft(8, "0")
                    ConGlobal = ConGlobal & "(SELECT amplitudBeam2ADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
                Next

                For I = 0 To Tabla.Rows.Count - 1
                    Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                    NomColumna = "ADCPampB3" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                    NomColumna = "ADCPampB3" & Profundidad.PadLeft(8, "0")
                    ConGlobal = ConGlobal & "(SELECT amplitudBeam3ADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
                Next

                ' Correlation groups follow the amplitude groups, so their columns come after all
                ' amplitude columns in the result.
                For I = 0 To Tabla.Rows.Count - 1
                    Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                    NomColumna = "ADCPcor" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                    NomColumna = "ADCPcor" & Profundidad.PadLeft(8, "0")
                    ConGlobal = ConGlobal & "(SELECT correlacionADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
                Next


                For I = 0 To Tabla.Rows.Count - 1
                    Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                    NomColumna = "ADCPcorB1" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                    NomColumna = "ADCPcorB1" & Profundidad.PadLeft(8, "0")
                    ConGlobal = ConGlobal & "(SELECT correlacionBeam1ADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
                Next

                For I = 0 To Tabla.Rows.Count - 1
                    Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                    NomColumna = "ADCPcorB2" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                    NomColumna = "ADCPcorB2" & Profundidad.PadLeft(8, "0")
                    ConGlobal = ConGlobal & "(SELECT correlacionBeam2ADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
                Next

                For I = 0 To Tabla.Rows.Count - 1
                    Profundidad = FormatNumber(Tabla.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                    NomColumna = "ADCPcorB3" & Tabla.Rows(I)("Prof").ToString.PadLeft(8, "0")
                    NomColumna = "ADCPcorB3" & Profundidad.PadLeft(8, "0")
                    ConGlobal = ConGlobal & "(SELECT correlacionBeam3ADCP FROM ADCP_datos WHERE datetimeADCP = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadADCP = '" & Profundidad & "') AS '" & NomColumna & "', "
                Next
            End If

        Catch excepcion As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Same pattern as the ADCP builder for CTD_datos: six groups (temperature, conductivity,
    ''' pressure, oxygen, salinity, sound velocity), each with one column per distinct CTD depth,
    ''' none gated by data version; with 4 depths that gives 24 columns after Fecha/Hora.
    ''' </summary>
    Private Sub CargarConsulta_DesdeBBDD_CTD(ByRef ConGlobal As String)

        Try
            Dim TablaParaInsertar As DataTable = New DataTable
            Dim I As Integer
            Dim Profundidad As String = 0
            Dim NomColumna As String = ""

            ' Nothing becomes an empty string before escaping, as in the other builders.
            Dim IdMMB03Sql As String = MySqlHelper.EscapeString(If(mvarIdMMB03, ""))

            'Consulta Filtrada
            Dim ConsultaBD As String = ModEstructura.Generar_Consulta_Profundidades_CTD(mvarIdMMB03)

            'Consulta completa de datos
            Dim CadConsulta As String = "SELECT " & "DATE_FORMAT(ztbl_tmp_local.ddtt,'%Y-%m-%d %H:%i:%s') As 'Fecha/Hora', "
            Dim ConsultaProfundidadesCTD As String

            TablaParaInsertar = Nothing
            ' The depth filter text from ModEstructura sits between WHERE and the IDMMB03 test, so
            ' it must be empty or end in a connector; ORDER BY keeps depths ascending for the
            ' column order.
            ConsultaProfundidadesCTD = "SELECT " & "DISTINCT profundidadCTD AS Prof FROM CTD_datos " & "WHERE " & ConsultaBD & " " & "IDMMB03 = '" & IdMMB03Sql & "' ORDER BY profundidadCTD"

            Dim adapter As New MySqlDataAdapter
            ' The loops need TablaParaInsertar to hold a Prof column after this call; any failure
            ' here or in the loops is swallowed by the empty Catch and leaves ConGlobal as it was
            ' at that point.
            ObtenerTabla(ConsultaProfundidadesCTD, adapter, TablaParaInsertar)

            ' Reset happens after the depth query, so an error in that query leaves ConGlobal with
            ' the caller's value.
            ConGlobal = CadConsulta

            For I = 0 To TablaParaInsertar.Rows.Count - 1
                ' Example: depth 10 formats to "10.00", giving column name "CTDtemp00010.00" and
                ' the literal '10.00' compared with profundidadCTD.
                Profundidad = FormatNumber(TablaParaInsertar.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                NomColumna = "CTDtemp" & TablaParaInsertar.Rows(I)("Prof").ToString.PadLeft(8, "0")
                NomColumna = "CTDtemp" & Profundidad.PadLeft(8, "0")
                ConGlobal = ConGlobal & "(SELECT temperaturaCTD FROM CTD_datos WHERE datetimeCTD = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadCTD = '" & Profundidad & "') AS '" & NomColumna & "', "
            Next

            For I = 0 To TablaParaInsertar.Rows.Count - 1
                Profundidad = FormatNumber(TablaParaInsertar.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                NomColumna = "CTDcon" & TablaParaInsertar.Rows(I)("Prof").ToString.PadLeft(8, "0")
                NomColumna = "CTDcon" & Profundidad.PadLeft(8, "0")
                ConGlobal = ConGlobal & "(SELECT conductividadCTD FROM CTD_datos WHERE datetimeCTD = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadCTD = '" & Profundidad & "') AS '" & NomColumna & "', "
            Next

            For I = 0 To TablaParaInsertar.Rows.Count - 1
                Profundidad = FormatNumber(TablaParaInsertar.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                NomColumna = "CTDpres" & TablaParaInsertar.Rows(I)("Prof").ToString.PadLeft(8, "0")
                NomColumna = "CTDpres" & Profundidad.PadLeft(8, "0")
                ConGlobal = ConGlobal & "(SELECT presionCTD FROM CTD_datos WHERE datetimeCTD = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadCTD = '" & Profundidad & "') AS '" & NomColumna & "', "
            Next

            For I = 0 To TablaParaInsertar.Rows.Count - 1
                Profundidad = FormatNumber(TablaParaInsertar.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                NomColumna = "CTDoxi" & TablaParaInsertar.Rows(I)("Prof").ToString.PadLeft(8, "0")
                NomColumna = "CTDoxi" & Profundidad.PadLeft(8, "0")
                ConGlobal = ConGlobal & "(SELECT oxigenoCTD FROM CTD_datos WHERE datetimeCTD = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadCTD = '" & Profundidad & "') AS '" & NomColumna & "', "
            Next

            For I = 0 To TablaParaInsertar.Rows.Count - 1
                Profundidad = FormatNumber(TablaParaInsertar.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                NomColumna = "CTDsal" & TablaParaInsertar.Rows(I)("Prof").ToString.PadLeft(8, "0")
                NomColumna = "CTDsal" & Profundidad.PadLeft(8, "0")
                ConGlobal = ConGlobal & "(SELECT salinidadCTD FROM CTD_datos WHERE datetimeCTD = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadCTD = '" & Profundidad & "') AS '" & NomColumna & "', "
            Next

            For I = 0 To TablaParaInsertar.Rows.Count - 1
                Profundidad = FormatNumber(TablaParaInsertar.Rows(I)("Prof"), 2, TriState.True, TriState.False, TriState.False).Replace(",", ".")
                NomColumna = "CTDvel" & TablaParaInsertar.Rows(I)("Prof").ToString.PadLeft(8, "0")
                NomColumna = "CTDvel" & Profundidad.PadLeft(8, "0")
                ConGlobal = ConGlobal & "(SELECT velocidadCTD FROM CTD_datos WHERE datetimeCTD = ddtt AND idMMB03 = '" & IdMMB03Sql & "' AND profundidadCTD = '" & Profundidad & "') AS '" & NomColumna & "', "
            Next

        Catch Excepcion As Exception

        End Try
    End Sub

    'OLAS
    Private Sub CargarConsulta_DesdeBBDD_OLAS(ByRef ConGlobal As String)

        ' OLAS data has no depth dimension, so the twelve columns are fixed and each subquery
        ' matches only on timestamp and station id.
        Try

            Dim NomColumna As String = ""
            ' Nothing becomes an empty string before escaping, so the subqueries always receive a
            ' quoted literal.
            Dim IdMMB03Sql As String = MySqlHelper.EscapeString(If(mvarIdMMB03, ""))

            'Consulta completa de datos
            Dim CadConsulta As String = "SELECT " & "DATE_FORMAT(ztbl_tmp_local.ddtt,'%Y-%m-%d %H:%i:%s') As 'Fecha/Hora', "

            ' ConGlobal is replaced, not appended to; every builder discards the caller's previous
            ' text.
            ConGlobal = CadConsulta

            NomColumna = "OLASnumolas"
            ' Every entry keeps the "') AS '" shape so CargarDatos_Sensores can insert GROUP BY
            ' ddtt before each closing parenthesis.
            ConGlobal = ConGlobal & "(SELECT numolasOLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASaltsig"
            ConGlobal = ConGlobal & "(SELECT alturasignificanteOLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASaltsig10"
            ConGlobal = ConGlobal & "(SELECT alturasignificante10OLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASaltmax"
            ConGlobal = ConGlobal & "(SELECT alturamaximaOLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASaltpro"
            ConGlobal = ConGlobal & "(SELECT alturapromedioOLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASperpico"
            ConGlobal = ConGlobal & "(SELECT periodopicoOLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASper3"
            ConGlobal = ConGlobal & "(SELECT periodo3OLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASper10"
            ConGlobal = ConGlobal & "(SELECT periodo10OLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASperpro"
            ConGlobal = ConGlobal & "(SELECT periodopromedioOLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASpermax"
            ConGlobal = ConGlobal & "(SELECT periodomaximoOLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASdirmed"
            ConGlobal = ConGlobal & "(SELECT direccionmediaOLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

            NomColumna = "OLASdispmed"
            ConGlobal = ConGlobal & "(SELECT dispersionmediaOLAS FROM OLAS_datos WHERE datetimeOLAS = ddtt AND idMMB03 = '" & IdMMB03Sql & "') AS '" & NomColumna & "', "

        Catch Excepcion As Exception

        End Try
    End Sub

    'METEO
    Private Sub CargarConsulta_DesdeBBDD_METEO(ByRef ConGlobal As String)

        ' Weather columns have no depth; wind mean speed, direction, air temperature, humidity,
        ' dew point and pressure are always present, while gust, gust direction, pressure
        ' tendency, current and sea state columns need data version 1.
        Try
            Dim NomColumna As String = ""
            Dim IdMMB03Sql As String = MySqlHelper.EscapeString(If(mvarIdMMB03, ""))

            'Consulta completa de datos
            Dim CadConsulta As String = "SELECT " & "DATE_FORMAT(ztbl_tmp_local.ddtt,'%Y-%m-%d %H:%i:%s') As 'Fecha/Hora', "

            ConGlobal = CadConsulta

            ' The space before ") AS" does not affect the later rewrite, which matches the closing
            ' parenthesis and the uppercase AS only.
            NomColumna = "METEOvelvimed"
            ConGlobal = ConGlobal & "(SELECT VelVientoMediaMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

            ' Gust speed column only exists in version 1 data, and it is placed between mean speed
            ' and wind direction.
            If CTE_VERSION_ACTUAL_DATOS = 1 Then
                NomColumna = "METEOrafvi"
                ConGlobal = ConGlobal & "(SELECT RafagaVientoMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "
            End If

            NomColumna = "METEOdirvi"
            ConGlobal = ConGlobal & "(SELECT DireccionVientoMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

            ' Gust direction likewise needs version 1 and follows the wind direction column.
            If CTE_VERSION_ACTUAL_DATOS = 1 Then
                NomColumna = "METEOdirrafvi"
                ConGlobal = ConGlobal & "(SELECT DireccionRafagaVientoMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "
            End If

            NomColumna = "METEOtempair"
            ConGlobal = ConGlobal & "(SELECT TemperaturaAireMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

            NomColumna = "METEOhumrel"
            ConGlobal = ConGlobal & "(SELECT HumedadRelativaMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

            NomColumna = "METEOptoroc"
            ConGlobal = ConGlobal & "(SELECT PuntoRocioMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

            NomColumna = "METEOpresair"
            ConGlobal = ConGlobal & "(SELECT PresionAireMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

            ' The remaining five version 1 columns all come after air pressure; with any other
            ' version the query ends at PresionAireMETEO.
            If CTE_VERSION_ACTUAL_DATOS = 1 Then
                NomColumna = "METEOtenpresair"
                ConGlobal = ConGlobal & "(SELECT TendenciaPresionAireMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

                NomColumna = "METEOvelact"
                ConGlobal = ConGlobal & "(SELECT VelocidadActualMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

                NomColumna = "METEOdiract"
                ConGlobal = ConGlobal & "(SELECT DireccionActualMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

                NomColumna = "METEOnivmedact"
                ConGlobal = ConGlobal & "(SELECT NivelMedicionActualMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

                NomColumna = "METEOestmar"
                ConGlobal = ConGlobal & "(SELECT EstadoMarMETEO FROM METEO_datos WHERE datetimeMETEO = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "
            End If

        Catch Excepcion As Exception

        End Try
    End Sub

    'MMB03

    Private Sub CargarConsulta_DesdeBBDD_MMB03(ByRef ConGlobal As String)

        ' Produces only the latitude and longitude columns per timestamp from MMB03_datos.
        Try
            Dim NomColumna As String = ""
            Dim IdMMB03Sql As String = MySqlHelper.EscapeString(If(mvarIdMMB03, ""))

            'Consulta completa de datos
            Dim CadConsulta As String = "SELECT " & "DATE_FORMAT(ztbl_tmp_local.ddtt,'%Y-%m-%d %H:%i:%s') As 'Fecha/Hora', "

            ' Header first, then two position columns, keeping the trailing ", " the runner
            ' strips.
            ConGlobal = CadConsulta

            NomColumna = "MMB03lat"
            ConGlobal = ConGlobal & "(SELECT latitudMMB03 FROM MMB03_datos WHERE datetimeMMB03 = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

            NomColumna = "MMB03lon"
            ConGlobal = ConGlobal & "(SELECT longitudMMB03 FROM MMB03_datos WHERE datetimeMMB03 = ddtt AND idMMB03 = '" & IdMMB03Sql & "' ) AS '" & NomColumna & "', "

        Catch excepcion As Exception

            ' Unlike the other builders, this one reports the error through MsgBoxOni instead of
            ' discarding it.
            MsgBoxOni(excepcion.Message, vbCritical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

#End Region


#Region "Funcion que carga los datos pasandoles el comando SQL"
    ''' <summary>
    ''' Turns a builder's text into a runnable query and fills a DataTable over ConexionSql; returns
    ''' Nothing on any error. The input must end in two characters to drop (the ", " every builder
    ''' leaves) and must contain ") AS" after each subquery.
    ''' </summary>
    Private Function CargarDatos_Sensores(ByVal ConsultaIn As String, ByVal ConexionSql As MySqlConnection) As DataTable

        Try

            Dim AdaptadorIn As New MySqlDataAdapter
            Dim TablaIn As New DataTable
            'Eliminamos la ultima coma.
            ConsultaIn = Mid(ConsultaIn, 1, ConsultaIn.Length - 2)
            ' Inside each subquery every matching row already has datetime equal to the outer
            ' ddtt, so grouping by ddtt folds them into one group and the subquery yields at most
            ' one value instead of failing on several rows. String.Replace is case-sensitive, so
            ' the DATE_FORMAT(...) As 'Fecha/Hora' header is not rewritten.
            ConsultaIn = ConsultaIn.Replace(") AS", " GROUP BY ddtt ) AS ")

            'Concatenamos la tabla de la consulta
            ConsultaIn = ConsultaIn + " From ztbl_tmp_local ORDER BY ddtt DESC"

            'Creamos el objeto de datos con adaptador a la base de datos y la consulta
            AdaptadorIn = New MySqlDataAdapter(ConsultaIn, ConexionSql)

            'Creamos el comando del constructor de comandos 
            'en el adaptador de datos
            Dim cmd As DbCommandBuilder = New MySqlCommandBuilder(AdaptadorIn)
            'Establecemos la propiedad Quote=Prefix
            cmd.QuotePrefix = "["
            'Establecemos la propiedad Quote=Suffix
            cmd.QuoteSuffix = "]"
            'Insertamos la clave primaria
            AdaptadorIn.MissingSchemaAction = MissingSchemaAction.AddWithKey

            'Creamos la tabla donde almacenar los registros
            TablaIn = New DataTable()

            ' The comparison is done in uppercase, so any text from these builders, which all
            ' begin with "SELECT DATE_FORMAT(ztbl", matches and gets the 300 second timeout for
            ' the many correlated subqueries.
            If InStr(UCase(ConsultaIn), UCase("Select DATE_FORMAT(ztbl")) > 0 Then
                AdaptadorIn.SelectCommand.CommandTimeout = 300
            End If

            ' Rows come back newest first because of ORDER BY ddtt DESC, with one column per alias
            ' built above.
            AdaptadorIn.Fill(TablaIn)

            ' Assigning to the function name sets the return value; execution then leaves the Try
            ' normally.
            CargarDatos_Sensores = TablaIn

        Catch excepcion As Exception

            ' Errors whose message mentions SSPI are not shown to the user, but still fall through
            ' to return Nothing.
            If InStr(excepcion.Message, "SSPI") = 0 Then
                MsgBoxOni("Error en la consulta: " & vbCrLf & excepcion.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "Error de acceso a bd")
            End If
            ' Callers get Nothing for any failure, including a Nothing or too short ConsultaIn
            ' that makes Mid or Length throw.
            CargarDatos_Sensores = Nothing

        End Try

    End Function
#End Region


End Class
