' Plots arrays of dates and values into the Chart1 control of a frmGraf_XY_Polar form, either as a
' time line (Graficar_Formato_XY) or as a single direction spike on a 360-point polar series
' (Graficar_Formato_Direccion). Both look up the series by name or create it and report a new one
' through EsSerieNueva. They lay out chart areas, axes and legends only while the form is still
' hidden, and store the last date in series.Tag. The line variant then enables cursor zoom through
' Crear_Barras_Zoom_SobreChartArea and applies fixed Y limits from lstLimitesGraf unless
' CTE_LIMITES_GRAFICAS_AUTOMATICOS is set. Failures are shown with MsgBoxOni and the functions
' return False.
Imports System.Data.OleDb
Imports System.Linq
Imports System.Data.DataTableExtensions
Imports System.Threading.Thread

Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar.SuperGrid

Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders

Imports System.Globalization.DateTimeFormatInfo

Imports System.Runtime.InteropServices


Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms.DataVisualization


Partial Public Class Form1
    Inherits MetroAppForm


#Region "Auxiliares para exportar a pdf"
    ''' <summary>
    ''' Redraws the series NomSerie as a polar spike at the direction held in the last element of
    ''' VecYin, replacing any points it had. It returns False and shows a message when VecXin is
    ''' Nothing or when any step throws. VecXin and VecYin must both be non-empty, because their
    ''' last elements are read.
    ''' </summary>
    Function Graficar_Formato_Direccion(ByVal frmIn As frmGraf_XY_Polar, ByVal NomSerie As String, ByVal TituloY As String,
                           ByVal VecXin() As Date, ByVal VecYin() As Double, ByRef EsSerieNueva As Boolean, ByVal IndNivel As Integer, Optional ByVal ParametroFijoEnTiempo As Boolean = True) As Boolean


        Try

            If Not IsNothing(VecXin) Then

                Dim serie As Series = Nothing
                Dim FechaUltimaMuestra As Date = Nothing


                ' Reuses an existing series with this name; otherwise a new one is added and the
                ' caller is told through the ByRef flag.
                If frmIn.Chart1.Series.IndexOf(NomSerie) >= 0 Then

                    serie = frmIn.Chart1.Series(frmIn.Chart1.Series.IndexOf(NomSerie))   'Esta será la serie que iré rellenando con nuevas muestras

                    If IsNothing(CDate(serie.Tag)) Then


                        Dim primerafecha = VecXin(0)

                    End If


                Else

                    ' Series.Add names the series, so a later call with the same NomSerie finds it
                    ' by IndexOf.
                    serie = frmIn.Chart1.Series.Add(NomSerie)
                    Dim primerafecha = VecXin(0)
                    EsSerieNueva = True

                End If

                ' The polar view always shows one reading, so old points are dropped whatever the
                ' series held before.
                serie.Points.Clear()

                Dim AuxX() As Object = Nothing
                Dim AuxY() As Double = Nothing

                Dim Num_Muestras = 0
                ' X runs from 0 to 359 degrees, one point per degree. All Y values start at 0
                ' through ReDim.
                Num_Muestras = 360
                ReDim Preserve AuxX(Num_Muestras - 1)
                For i As Integer = 0 To UBound(AuxX)
                    AuxX(i) = i
                Next
                Dim IndiceDireccion As Double = 0


                ' Mod on a Double keeps the fractional part. For example, a last reading of 370
                ' gives 11. The Double is then converted implicitly to an Integer array index. A
                ' negative reading gives a negative index, which throws and ends in the Catch
                ' message.
                IndiceDireccion = VecYin(VecYin.Length - 1) Mod 359

                ReDim Preserve AuxY(Num_Muestras - 1)
                ' Only the chosen degree gets height 1, and AxisY.Maximum is also 1, so the series
                ' draws as a single radial line toward that direction.
                AuxY(IndiceDireccion) = 1

                If Not (IsNothing(AuxX) Or IsNothing(AuxY)) Then

                    serie.Name = NomSerie
                    serie.ChartType = SeriesChartType.Polar
                    serie.BorderWidth = 4

                    ' Layout is done only while the form is hidden, so repeated calls on a shown
                    ' form leave the user's axis settings alone.
                    If Not frmIn.Visible Then

                        ' In multi-chart mode a form with a single area gets ChartArea2 to
                        ' ChartArea9, nine areas in total, which IndNivel + 1 later selects from.
                        If frmIn.mvarMultiChart AndAlso frmIn.Chart1.ChartAreas.Count = 1 Then
                            For imv = 2 To 9
                                Dim ca As New ChartArea
                                ca.Name = "ChartArea" & imv
                                frmIn.Chart1.ChartAreas.Add(ca)
                            Next
                        End If

                        'de momento en el eje X
                        frmIn.Chart1.Titles.Item(0).Text = "Dirección (" & Chr(186) & ")"


                        ' The same polar axis setup is applied to every area, including ones
                        ' created just above.
                        For n = 0 To frmIn.Chart1.ChartAreas.Count - 1

                            ' Y only encodes presence (0 or 1), so its labels are hidden and zoom
                            ' is turned off.
                            frmIn.Chart1.ChartAreas(n).AxisY.Maximum = 1
                            frmIn.Chart1.ChartAreas(n).AxisY.Interval = 1
                            frmIn.Chart1.ChartAreas(n).AxisY.LabelStyle.Enabled = False
                            frmIn.Chart1.ChartAreas(n).Axes(0).LabelStyle.Format = 0
                            frmIn.Chart1.ChartAreas(n).Axes(0).Title = ""
                            frmIn.Chart1.ChartAreas(n).AxisY.Title = ""
                            frmIn.Chart1.ChartAreas(n).AxisX.IntervalType = DateTimeIntervalType.Number
                            ' The X cursor steps 30 units, which on this axis means 30 degrees.
                            frmIn.Chart1.ChartAreas(n).CursorX.Interval = 30

                            frmIn.Chart1.ChartAreas(n).AxisX.ScaleView.Zoomable = False
                            frmIn.Chart1.ChartAreas(n).AxisY.ScaleView.Zoomable = False

                            frmIn.Chart1.ChartAreas(n).AxisY.IntervalType = DateTimeIntervalType.Number

                        Next
                    End If

                    ' This routing depends on the form's Name, not its Text, and places level
                    ' IndNivel in the area "ChartArea" & (IndNivel + 1).
                    If frmIn.mvarMultiChart AndAlso (InStr(frmIn.Name, "Sensor ADCP:") > 0 Or InStr(frmIn.Name, "Sensor CTD:") > 0) Then
                        serie.ChartArea = "ChartArea" & (IndNivel + 1)
                    End If

                    If Not IsNothing(AuxY) Then
                        For i As Integer = 0 To AuxX.Length - 1
                            serie.Points.AddXY(AuxX(i), AuxY(i))
                        Next
                        ' Tag keeps the newest date of the input so later callers can tell which
                        ' sample was drawn.
                        serie.Tag = VecXin(VecXin.Length - 1)
                    End If

                End If

            Else

                ' Nothing is drawn for a missing date array, and the user is told which form and
                ' series had no data.
                MsgBoxOni("No hay datos para: " & frmIn.Text & " " & NomSerie & " para las fechas seleccionadas.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")
                Return False
            End If

            Return True

        Catch ex As Exception

            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "(D) Error graficando la serie: " & NomSerie)
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Draws NomSerie as a date/value line and returns True on success, including when VecXin is
    ''' Nothing. In that case nothing is drawn and no message is shown. ParametroFijoEnTiempo
    ''' repeats the first Y value across every date, giving a flat line for a value that does not
    ''' vary with time.
    ''' </summary>
    Function Graficar_Formato_XY(ByVal frmIn As frmGraf_XY_Polar, ByVal NomSerie As String, ByVal TituloY As String,
                           ByVal VecXin() As Date, ByVal VecYin() As Double, ByRef EsSerieNueva As Boolean, ByVal IndNivel As Integer, Optional ByVal ParametroFijoEnTiempo As Boolean = False) As Boolean

        Try

            ' ADCP forms pass levels one higher than the others, so the value is shifted down
            ' here. Level 0 becomes -1, which is mapped back to area 0 further down.
            If InStr(frmIn.Text, "Sensor ADCP") > 0 Then
                IndNivel = IndNivel - 1
            End If

            If Not IsNothing(VecXin) Then

                Dim serie As Series = Nothing
                Dim FechaUltimaMuestra As Date = Nothing


                ' An existing series is redrawn rather than recreated, so its colour and area
                ' assignment are kept.
                If frmIn.Chart1.Series.IndexOf(NomSerie) >= 0 Then

                    serie = frmIn.Chart1.Series(frmIn.Chart1.Series.IndexOf(NomSerie))  'Esta será la serie que iré rellenando con nuevas muestras

                    ' Tag holds the last date drawn, set by the previous call to this function.
                    FechaUltimaMuestra = serie.Tag

                    If IsNothing(FechaUltimaMuestra) Then
                        FechaUltimaMuestra = VecXin(0)    'Si no tiene tag es la primera vez que se le añade muestras
                    End If

                    '== Si es un parámetro fijo (único punto) y se dibuja de nuevo, borrar el primer punto, y pintarlo sobre el último instante.
                    If ParametroFijoEnTiempo Then
                        ' A fixed parameter is repainted from scratch over the new date range.
                        serie.Points.Clear()
                        FechaUltimaMuestra = VecXin(0)
                    ElseIf serie.Points.Count > 0 Then
                        'Controlar graficar en una capa anterior.
                        If Date.FromOADate(serie.Points.Last.XValue) > VecXin(VecXin.Length - 1) Or VecXin(0) < Date.FromOADate(serie.Points.First.XValue) Or
                            Date.FromOADate(serie.Points.Last.XValue) < VecXin(0) Or VecXin(VecXin.Length - 1) < Date.FromOADate(serie.Points.First.XValue) Then

                            ' If the existing points and the new dates do not overlap, or are out
                            ' of order, the series is cleared and redrawn from the first new date.
                            serie.Points.Clear()
                            FechaUltimaMuestra = VecXin(0)

                        Else
                            ' When the ranges overlap, the series is cleared as well, so both
                            ' outcomes repaint the full input.
                            serie.Points.Clear()
                            FechaUltimaMuestra = VecXin(0)
                        End If

                    Else
                        FechaUltimaMuestra = VecXin(0)
                    End If

                Else

                    ' A brand-new series starts from the first input date.
                    serie = frmIn.Chart1.Series.Add(NomSerie)
                    FechaUltimaMuestra = VecXin(0)
                    EsSerieNueva = True

                End If


                Dim AuxX() As Date = Nothing
                Dim AuxY() As Double = Nothing

                ' Each path above sets FechaUltimaMuestra to VecXin(0), so this takes the whole
                ' input arrays by reference without copying them.
                If FechaUltimaMuestra = VecXin(0) Then
                    AuxX = VecXin
                    AuxY = VecYin
                Else
                    ' Takes the tail after FechaUltimaMuestra. For example, with 5 dates where it
                    ' matches index 2, ind is 3 and 2 elements are copied. A date that is not
                    ' found gives IndexOf -1, so ind is 0 and everything is copied.
                    Dim ind = Array.IndexOf(VecXin, FechaUltimaMuestra) + 1
                    ' If ind reaches the end, AuxX and AuxY stay Nothing and the block below draws
                    ' nothing.
                    If ind < VecXin.Length And ind < VecYin.Length Then
                        ReDim Preserve AuxX(VecXin.Length - ind - 1)
                        ReDim Preserve AuxY(VecXin.Length - ind - 1)
                        Array.Copy(VecXin, ind, AuxX, 0, VecXin.Length - ind)
                        Array.Copy(VecYin, ind, AuxY, 0, VecYin.Length - ind)
                    End If
                End If


                If Not (IsNothing(AuxX) Or IsNothing(AuxY)) Then

                    serie.Name = NomSerie
                    serie.ChartType = SeriesChartType.Line
                    serie.XValueType = ChartValueType.DateTime
                    serie.BorderWidth = 1

                    ' Series whose names mark aggregates (max, min, mean or median) are drawn as
                    ' plain lines. Raw samples get circle markers.
                    If InStr(NomSerie, "_max") > 0 Or InStr(NomSerie, "_min") > 0 Or InStr(NomSerie, "_med") > 0 Or InStr(NomSerie, "_mediana") > 0 Then
                        serie.MarkerStyle = MarkerStyle.None
                    Else
                        serie.MarkerStyle = MarkerStyle.Circle
                    End If

                    If Not frmIn.Visible Then

                        Dim altoPixelsLegend = 4
                        If frmIn.mvarMultiChart Then
                            Dim ind As Integer = 0
                            ' The 3×3 grid is built only once, when the form still has its single
                            ' default area.
                            If frmIn.Chart1.ChartAreas.Count = 1 Then
                                ' n is the column and m the row. ind = n*3 + m, so for example n=1
                                ' and m=2 gives ind 5, named ChartArea6, placed at X 33 and Y 70
                                ' (in chart percent).
                                For n = 0 To 2
                                    For m = 0 To 2
                                        ind = n * 3 + m
                                        If ind = 0 Then
                                            ' Cell 0 reuses the default area and legend, and
                                            ' leaves 4 units at the top for the legend.
                                            frmIn.Chart1.Legends(0).DockedToChartArea = "ChartArea1"
                                            frmIn.Chart1.Legends(0).Position.Auto = False
                                            frmIn.Chart1.Legends(0).Position.Width = 30
                                            frmIn.Chart1.Legends(0).Position.Height = altoPixelsLegend
                                            frmIn.Chart1.Legends(0).Position.X = 3
                                            frmIn.Chart1.Legends(0).Position.Y = 0
                                            frmIn.Chart1.Legends(0).LegendStyle = LegendStyle.Table

                                            frmIn.Chart1.ChartAreas(0).Position.Auto = False
                                            frmIn.Chart1.ChartAreas(0).Position.X = 0
                                            frmIn.Chart1.ChartAreas(0).Position.Y = 0 + 4
                                            frmIn.Chart1.ChartAreas(0).Position.Width = 32
                                            frmIn.Chart1.ChartAreas(0).Position.Height = 30
                                        Else
                                            ' Areas are added in ascending ind order after area 0,
                                            ' so ChartAreas(ind) is always the one just added.
                                            Dim ca As New ChartArea
                                            ca.Name = "ChartArea" & ind + 1
                                            frmIn.Chart1.ChartAreas.Add(ca)
                                            frmIn.Chart1.ChartAreas(ind).Position.Auto = False
                                            ' Each cell is 32 wide and 30 high on a 33 step,
                                            ' leaving a 1-unit gap between cells.
                                            frmIn.Chart1.ChartAreas(ind).Position.X = (n) * 33
                                            frmIn.Chart1.ChartAreas(ind).Position.Y = (m) * 33 + 4
                                            frmIn.Chart1.ChartAreas(ind).Position.Width = 32
                                            frmIn.Chart1.ChartAreas(ind).Position.Height = 30

                                            'Add Legends
                                            Dim lgnd As New Legend
                                            lgnd.Name = "Legend" & (ind + 1)
                                            lgnd.DockedToChartArea = ca.Name
                                            lgnd.Position.Auto = False
                                            lgnd.Position.Width = 30
                                            lgnd.Position.Height = altoPixelsLegend
                                            ' Each legend sits 3 units inside its column. For n=1
                                            ' and m=2 that is X 35.3 and Y 66, just above its
                                            ' area.
                                            lgnd.Position.X = (n * 32.3) + 3
                                            lgnd.Position.Y = Math.Max(0, (m) * 33)
                                            lgnd.LegendStyle = LegendStyle.Table
                                            frmIn.Chart1.Legends.Add(lgnd)

                                        End If
                                    Next
                                Next
                            End If
                        End If
                        ' Axis formatting and fixed limits are applied to every area, including
                        ' the newly built grid.
                        For n = 0 To frmIn.Chart1.ChartAreas.Count - 1
                            frmIn.Chart1.ChartAreas(n).Axes(0).LabelStyle.Angle = -75
                            frmIn.Chart1.ChartAreas(n).Axes(0).Title = ""

                            frmIn.Chart1.ChartAreas(n).AxisY.Title = TituloY
                            ' Dates are labelled on two lines, the date above the time, and
                            ' rotated -75 degrees so they do not overlap.
                            frmIn.Chart1.ChartAreas(n).AxisX.LabelStyle.Format = "dd-MM-yyyy" & vbCrLf & "HH:mm"

                            ' Tag 0 marks the area as not yet drawn. The area that receives points
                            ' is set to 1 below.
                            frmIn.Chart1.ChartAreas(n).Tag = 0   'A saber si ya se paso por aquí, para ver si crear barras de desplazamiento

                            'Poner Scale para paramétros fijos 0 a 40 ó 0 1 para bool
                            Try
                                ' The key is a sensor prefix plus the parameter. The prefix comes
                                ' from the form text or from mvarCteSensor CTD, OLAS or METEO, and anything
                                ' else falls back to "ADCP_". Entry (0) is the Y maximum and (1)
                                ' the minimum. Any failure here is swallowed and the axis keeps
                                ' its current scale.
                                Dim clave As String = "ADCP_"
                                If InStr(frmIn.Text, "Sensor CTD") > 0 Or frmIn.mvarCteSensor = CTE_SENSORES.CTD Then
                                    clave = "CTD_"
                                ElseIf InStr(frmIn.Text, "Sensor OLAS") > 0 Or frmIn.mvarCteSensor = CTE_SENSORES.OLAS Then
                                    clave = "OLAS_"
                                ElseIf InStr(frmIn.Text, "Sensor METEO") > 0 Or frmIn.mvarCteSensor = CTE_SENSORES.METEO Then
                                    clave = "METEO_"
                                End If
                                clave &= frmIn.mvarCteParametro


                                If Not CTE_LIMITES_GRAFICAS_AUTOMATICOS Then
                                    frmIn.Chart1.ChartAreas(n).AxisY.Maximum = lstLimitesGraf(clave)(0)
                                    frmIn.Chart1.ChartAreas(n).AxisY.Minimum = lstLimitesGraf(clave)(1)
                                End If

                            Catch ex As Exception

                            End Try

                        Next
                    End If


                    ' On CTD multi-charts each level gets its own area and legend, both numbered
                    ' IndNivel + 1.
                    If frmIn.mvarMultiChart AndAlso InStr(frmIn.Text, "Sensor CTD:") > 0 Then
                        serie.ChartArea = "ChartArea" & (IndNivel + 1)
                        serie.Legend = "Legend" & (IndNivel + 1)
                    End If

                    Dim ToolTipSerie As String = ""
                    ToolTipSerie = serie.Name & vbCrLf

                    Dim pointIndex As Integer

                    If Not IsNothing(AuxY) Then
                        For i As Integer = 0 To AuxX.Length - 1
                            ' Keeps only samples at or after FechaUltimaMuestra and skips a date
                            ' equal to the previous one. For example, dates [t0, t1, t1] plot t0
                            ' and the first t1 only.
                            If AuxX(i) >= FechaUltimaMuestra And (i <= 0 OrElse AuxX(i - 1) <> AuxX(i)) Then
                                If Not ParametroFijoEnTiempo Then
                                    ' CTE_NULL marks a missing sample. It is left out, so the line
                                    ' joins the neighbouring points.
                                    If AuxY(i) <> CTE_NULL Then
                                        pointIndex = serie.Points.AddXY(AuxX(i), AuxY(i))
                                        serie.Points(pointIndex).ToolTip = ToolTipSerie & "(" & AuxX(i) & ", " & AuxY(i) & ")"
                                    End If
                                Else
                                    ' For a fixed parameter, every accepted date gets the first Y
                                    ' value. The tooltip omits the series name in this case.
                                    If AuxY(0) <> CTE_NULL Then
                                        pointIndex = serie.Points.AddXY(AuxX(i), AuxY(0))
                                        serie.Points(pointIndex).ToolTip = "(" & AuxX(i) & ", " & AuxY(0) & ")"
                                    End If
                                End If

                            End If

                        Next

                        ' The last input date is stored even if that sample was skipped as null or
                        ' duplicate.
                        serie.Tag = AuxX(AuxX.Length - 1)

                        Try

                            ' IndCh chooses the area to configure. It is the level in multi-chart
                            ' mode and area 0 otherwise, and a level of -1 also falls back to 0.
                            Dim IndCh = IndNivel
                            If IndNivel = -1 Then IndCh = 0

                            If Not frmIn.mvarMultiChart Then
                                IndCh = 0
                            End If

                            ' Marks this area as drawn before its zoom cursors are enabled.
                            frmIn.Chart1.ChartAreas(IndCh).Tag = 1   'A saber si ya se pasó por aquí, para ver si crear barras de desplazamiento
                            Crear_Barras_Zoom_SobreChartArea(frmIn, IndCh)

                            ' The scale is recalculated from the new points first, so the fixed
                            ' limits set after it are not overwritten.
                            frmIn.Chart1.ChartAreas(IndCh).RecalculateAxesScale()

                            'Poner Scale para paramétros fijos 0 a 40 ó 0 1 para bool

                            Dim clave As String = "ADCP_"
                            If InStr(frmIn.Text, "Sensor CTD") > 0 Or frmIn.mvarCteSensor = CTE_SENSORES.CTD Then
                                clave = "CTD_"
                            ElseIf InStr(frmIn.Text, "Sensor OLAS") > 0 Or frmIn.mvarCteSensor = CTE_SENSORES.OLAS Then
                                clave = "OLAS_"
                            ElseIf InStr(frmIn.Text, "Sensor METEO") > 0 Or frmIn.mvarCteSensor = CTE_SENSORES.METEO Then
                                clave = "METEO_"
                            End If
                            clave &= frmIn.mvarCteParametro

                            ' The limits are reapplied here because RecalculateAxesScale above
                            ' resets the automatic scale. A missing key throws and is ignored by
                            ' the empty Catch.
                            If Not CTE_LIMITES_GRAFICAS_AUTOMATICOS Then

                                frmIn.Chart1.ChartAreas(IndCh).AxisY.Maximum = lstLimitesGraf(clave)(0)
                                frmIn.Chart1.ChartAreas(IndCh).AxisY.Minimum = lstLimitesGraf(clave)(1)

                            End If

                        Catch ex As Exception

                        End Try

                        Dim YmaxGrafica As Double
                        Dim YminGrafica As Double

                        ' Any error while taking the extremes is ignored.
                        Try

                            YmaxGrafica = serie.Points.Max().YValues(0)
                            YminGrafica = serie.Points.Min().YValues(0)

                        Catch ex As Exception

                        End Try

                    End If   'If Not IsNothing(AuxY) Then

                End If

            End If 'If Not IsNothing(VecXin) Then

            ' When a single area is shown enlarged, the drop-down click handler is called again so
            ' that view is restored after redrawing.
            If frmIn.mvarMultiChart_Ampliado > -1 Then

                Dim control As New DevComponents.DotNetBar.ButtonItem
                control.Name = (frmIn.mvarMultiChart_Ampliado + 1)

                ' The handler reads the area number from Sender.Name, so a throwaway ButtonItem
                ' carries the 1-based index.
                Call frmIn.Lista_Desplegable_ChartArea_Click(control, Nothing)   'El evento _click usa Sender.Name, por eso así.

            End If

            Return True

        Catch ex As Exception

            ' The flag is cleared so a failure part way through does not leave the form ignoring
            ' user property changes.
            frmIn.mvarActualizandoPropiedadesPorCodigo = False
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "(X) Error graficando la serie: " & NomSerie)
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Turns on cursor selection, zoom and scroll for area i on both axes. Any error is ignored, so
    ''' a bad index leaves the chart unchanged.
    ''' </summary>
    Private Sub Crear_Barras_Zoom_SobreChartArea(ByRef frmIn As frmGraf_XY_Polar, ByVal i As Integer)

        'Barra scroll Zoom
        '================= BEGIN AXES BAR SCROLLS =========================
        Try

            ' User selection on the cursor is what lets a drag select a range to zoom into.
            frmIn.Chart1.ChartAreas(i).CursorX.IsUserEnabled = True
            frmIn.Chart1.ChartAreas(i).CursorX.IsUserSelectionEnabled = True

            ' X cursor and small scroll move in half-minute steps, that is 30 seconds.
            frmIn.Chart1.ChartAreas(i).CursorX.IntervalType = DateTimeIntervalType.Minutes
            frmIn.Chart1.ChartAreas(i).CursorX.Interval = 0.5
            frmIn.Chart1.ChartAreas(i).AxisX.ScaleView.SmallScrollSizeType = DateTimeIntervalType.Minutes
            frmIn.Chart1.ChartAreas(i).AxisX.ScaleView.SmallScrollSize = 0.5

            ' Zoom is turned on here for the line charts, while the polar function turns it off
            ' for its areas.
            frmIn.Chart1.ChartAreas(i).AxisX.ScaleView.Zoomable = True
            frmIn.Chart1.ChartAreas(i).AxisX.IntervalType = DateTimeIntervalType.Days

            ' Y gets the same drag selection with a 0.5 step, in the axis's own units.
            frmIn.Chart1.ChartAreas(i).CursorY.IsUserEnabled = True
            frmIn.Chart1.ChartAreas(i).CursorY.IsUserSelectionEnabled = True
            frmIn.Chart1.ChartAreas(i).CursorY.Interval = 0.5

            frmIn.Chart1.ChartAreas(i).AxisY.ScaleView.SmallScrollSize = 0.5
            frmIn.Chart1.ChartAreas(i).AxisY.ScaleView.Zoomable = True

        Catch ex As Exception

        End Try

    End Sub

#End Region


End Class
