' Stand-in for GMap.NET (not to be had here): the map control. No tiles can be had, so it paints a plain
' background with the provider's name, then each overlay's polygons and markers placed by Web-Mercator
' (256-px tiles) around Position at Zoom. Drag with DragButton pans; the wheel zooms; marker tool-tips show on hover.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Drawing.Drawing2D
Imports GMap.NET
Imports GMap.NET.MapProviders

Namespace GMap.NET.WindowsForms

    Public Class GMapControl
        Inherits UserControl

        Private _position As PointLatLng
        Private _zoom As Double = 2
        Private _provider As GMapProvider = GMapProviders.EmptyProvider
        Private ReadOnly tip As New ToolTip()
        Private tipMarker As GMapMarker
        Private dragging As Boolean
        Private dragStart As Point
        Private dragCx, dragCy As Double

        Public ReadOnly Property Overlays As New ObservableCollection(Of GMapOverlay)
        Public Property DragButton As MouseButtons = MouseButtons.Right
        Public Property MinZoom As Integer = 2
        Public Property MaxZoom As Integer = 17
        Public Property ShowCenter As Boolean = True

        ' Set by the designer; CanDragMap, MarkersEnabled, PolygonsEnabled, MouseWheelZoomEnabled,
        ' MouseWheelZoomType and EmptyTileColor are honoured, the rest are stored only.
        Public Property Bearing As Single
        Public Property CanDragMap As Boolean = True
        Public Property GrayScaleMode As Boolean
        Public Property MarkersEnabled As Boolean = True
        Public Property MouseWheelZoomEnabled As Boolean = True
        Public Property MouseWheelZoomType As MouseWheelZoomType = MouseWheelZoomType.MousePositionAndCenter
        Public Property NegativeMode As Boolean
        Public Property PolygonsEnabled As Boolean = True
        Public Property RoutesEnabled As Boolean = True
        Public Property ShowTileGridLines As Boolean
        Public Property EmptyTileColor As Color = Color.Gainsboro
        Public Property SelectedAreaFillColor As Color
        Public Property HelperLineOption As HelperLineOptions
        Public Property LevelsKeepInMemmory As Integer
        Public Property RetryLoadTile As Integer
        Public Property ScaleMode As ScaleModes

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            AddHandler Overlays.CollectionChanged, AddressOf OverlaysChanged
        End Sub

        Public Property MapProvider As GMapProvider
            Get
                Return _provider
            End Get
            Set(value As GMapProvider)
                _provider = value
                Invalidate()
            End Set
        End Property

        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                _position = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Stored as given; drawing uses it limited to 0..30.</summary>
        Public Property Zoom As Double
            Get
                Return _zoom
            End Get
            Set(value As Double)
                ' GMap.NET limits a Zoom that is set to the range MinZoom..MaxZoom. This stub
                ' keeps any value, so only the mouse wheel, which clamps nz, stays within those
                ' limits.
                _zoom = value
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property Projection As PureProjection
            Get
                Return If(_provider Is Nothing, GMapProviders.EmptyProvider, _provider).Projection
            End Get
        End Property

        Private ReadOnly Property DrawZoom As Double
            Get
                Return Math.Max(0, Math.Min(30, _zoom))
            End Get
        End Property

        Private Sub OverlaysChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            If e.NewItems IsNot Nothing Then
                For Each o As GMapOverlay In e.NewItems
                    o.Control = Me
                Next
            End If
            Invalidate()
        End Sub

        ' Control pixel of a geographic point, from the centre's global pixel.
        Private Function ToLocal(p As PointLatLng, cx As Double, cy As Double) As PointF
            Dim x, y As Double
            Projection.ToPixel(p, DrawZoom, x, y)
            Dim lx = Math.Max(-100000.0, Math.Min(100000.0, x - cx + Width / 2))
            Dim ly = Math.Max(-100000.0, Math.Min(100000.0, y - cy + Height / 2))
            Return New PointF(CSng(lx), CSng(ly))
        End Function

        Private Sub CentrePixel(ByRef cx As Double, ByRef cy As Double)
            Projection.ToPixel(_position, DrawZoom, cx, cy)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(EmptyTileColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Using b As New SolidBrush(Color.FromArgb(140, ForeColor))
                g.DrawString(If(_provider Is Nothing, "", _provider.Name) & " (sin mapa)", Font, b, 4, 4)
            End Using
            Dim cx, cy As Double
            CentrePixel(cx, cy)
            Dim shown = Overlays.Distinct().ToList()
            If PolygonsEnabled Then
                For Each o In shown
                    For Each poly In o.Polygons
                        Dim pts = poly.Points.Select(Function(p) ToLocal(p, cx, cy)).ToArray()
                        If pts.Length >= 3 Then
                            If poly.Fill IsNot Nothing Then g.FillPolygon(poly.Fill, pts)
                            If poly.Stroke IsNot Nothing Then g.DrawPolygon(poly.Stroke, pts)
                        ElseIf pts.Length = 2 AndAlso poly.Stroke IsNot Nothing Then
                            g.DrawLine(poly.Stroke, pts(0), pts(1))
                        End If
                    Next
                Next
            End If
            If MarkersEnabled Then
                For Each o In shown
                    For Each m In o.Markers
                        m.Overlay = o
                        Dim lp = ToLocal(m.Position, cx, cy)
                        m.LocalPosition = New Point(CInt(lp.X), CInt(lp.Y))
                        If m.IsVisible Then m.OnRender(g)
                    Next
                Next
            End If
            If ShowCenter Then
                Dim mx = Width \ 2, my = Height \ 2
                g.DrawLine(Pens.Red, mx - 6, my, mx + 6, my)
                g.DrawLine(Pens.Red, mx, my - 6, mx, my + 6)
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If CanDragMap AndAlso e.Button = DragButton Then
                dragging = True
                dragStart = e.Location
                CentrePixel(dragCx, dragCy)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If dragging Then
                Position = Projection.FromPixel(dragCx - (e.X - dragStart.X), dragCy - (e.Y - dragStart.Y), DrawZoom)
                Return
            End If
            ' Topmost visible marker with a text under the pointer.
            Dim hit As GMapMarker = Nothing
            If MarkersEnabled Then
                For Each o In Overlays.Distinct()
                    For Each m In o.Markers
                        If m.IsVisible AndAlso Not String.IsNullOrEmpty(m.ToolTipText) AndAlso m.HitTest(e.X, e.Y) Then hit = m
                    Next
                Next
            End If
            If hit IsNot tipMarker Then
                tipMarker = hit
                If hit Is Nothing Then
                    tip.Hide(Me)
                Else
                    tip.Show(hit.ToolTipText, Me, e.X + 14, e.Y + 14)
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = DragButton Then dragging = False
        End Sub

        ' As GMap.NET does, the map takes the focus when the pointer enters it, so the wheel zooms it.
        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            Focus()
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            tipMarker = Nothing
            tip.Hide(Me)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not MouseWheelZoomEnabled OrElse e.Delta = 0 Then Return
            Dim nz = Math.Max(MinZoom, Math.Min(MaxZoom, Math.Round(_zoom) + Math.Sign(e.Delta)))
            If MouseWheelZoomType = MouseWheelZoomType.ViewCenter Then
                Zoom = nz
                Return
            End If
            ' Keep the point under the pointer where it is.
            Dim cx, cy, px, py As Double
            ' This stub keeps the point under the pointer in place for both mouse-position modes.
            ' GMap.NET does that only for MousePositionWithoutCenter; with MousePositionAndCenter
            ' it makes that point the new centre of the view.
            Dim dx = e.X - Width / 2, dy = e.Y - Height / 2
            CentrePixel(cx, cy)
            Dim under = Projection.FromPixel(cx + dx, cy + dy, DrawZoom)
            _zoom = nz
            Projection.ToPixel(under, DrawZoom, px, py)
            Position = Projection.FromPixel(px - dx, py - dy, DrawZoom)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
