' Draws a circle marker on a GMap.NET map, converting Radius from meters to pixels at the current
' zoom and the marker's latitude, then fills it with FillBrush only when Fill is True and always
' outlines it.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Class GMapMarkerCircle
    Inherits GMapMarker
    Public Radius As Integer = 0
    Public OutlinePen As Pen = New Pen(Brushes.Orange, 2)
    Public FillBrush As System.Drawing.Brush = New SolidBrush(Color.FromArgb(60, Color.Orange))
    Public Fill As Boolean
    '' <summary>
    '' Initializes a new instance of the <see cref="GMapMarkerCircle"/> class.
    '' </summary>
    '' <param name="p"></param>
    Public Sub New(ByVal p As PointLatLng)
        MyBase.New(p)
    End Sub
    Public Overrides Sub OnRender(ByVal g As Graphics)
        g.SmoothingMode = SmoothingMode.AntiAlias
        ' Radius divided by meters-per-pixel gives the pixel radius, which is rounded before
        ' doubling into a diameter: Radius 100 at 2 m/px gives 50, so rad is 100.
        Dim rad As Integer = CInt(Radius / Overlay.Control.MapProvider.Projection.GetGroundResolution(CInt(Overlay.Control.Zoom), Position.Lat)) * 2
        ' draw radius
        If Fill = True Then
            g.FillEllipse(FillBrush, New Rectangle(CInt(LocalPosition.X - rad / 2), CInt(LocalPosition.Y - rad / 2), rad, rad))
        End If
        g.DrawEllipse(OutlinePen, New Rectangle(CInt(LocalPosition.X - rad / 2), CInt(LocalPosition.Y - rad / 2), rad, rad))
    End Sub
End Class
