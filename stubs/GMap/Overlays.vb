' Stand-in for GMap.NET (not to be had here): overlays, markers and polygons drawn by GMapControl.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports GMap.NET

Namespace GMap.NET.WindowsForms

    ''' <summary>A layer of markers and polygons. Adding or clearing repaints the control showing it.</summary>
    Public Class GMapOverlay
        Public ReadOnly Property Id As String
        Public ReadOnly Property Markers As New ObservableCollection(Of GMapMarker)
        Public ReadOnly Property Polygons As New ObservableCollection(Of GMapPolygon)
        ''' <summary>The control that shows this overlay (set when it is added to GMapControl.Overlays).</summary>
        Public Property Control As GMapControl

        Public Sub New(id As String)
            Me.Id = id
            AddHandler Markers.CollectionChanged, AddressOf MarkersChanged
            AddHandler Polygons.CollectionChanged, AddressOf ItemsChanged
        End Sub

        Public Sub Clear()
            Markers.Clear()
            Polygons.Clear()
        End Sub

        Private Sub MarkersChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            If e.NewItems IsNot Nothing Then
                For Each m As GMapMarker In e.NewItems
                    m.Overlay = Me
                Next
            End If
            ItemsChanged(sender, e)
        End Sub

        Private Sub ItemsChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            If Control IsNot Nothing Then Control.Invalidate()
        End Sub
    End Class

    ''' <summary>Base of all markers. The control sets LocalPosition (pixels in the control) before calling OnRender.</summary>
    Public MustInherit Class GMapMarker
        Public Property Position As PointLatLng
        Public Property LocalPosition As Point
        Public Property ToolTipText As String
        Public Property IsVisible As Boolean = True
        Public Property Overlay As GMapOverlay
        ' Area that answers the pointer, relative to LocalPosition.
        Friend Property HitSize As Size = New Size(12, 12)
        Friend Property HitOffset As Point = New Point(-6, -6)

        Public Sub New(pos As PointLatLng)
            Position = pos
        End Sub

        Public Overridable Sub OnRender(g As Graphics)
        End Sub

        Friend Function HitTest(x As Integer, y As Integer) As Boolean
            Dim r As New Rectangle(LocalPosition.X + HitOffset.X, LocalPosition.Y + HitOffset.Y, HitSize.Width, HitSize.Height)
            Return r.Contains(x, y)
        End Function
    End Class

    ''' <summary>A closed outline (or a single segment for two points) with Fill and Stroke.</summary>
    Public Class GMapPolygon
        Public ReadOnly Property Name As String
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(40, Color.MidnightBlue))
        Public Property Stroke As Pen = New Pen(Color.MidnightBlue, 2)
        Friend ReadOnly Property Points As List(Of PointLatLng)

        Public Sub New(points As IEnumerable(Of PointLatLng), name As String)
            Me.Points = New List(Of PointLatLng)(points)
            Me.Name = name
        End Sub
    End Class

    Public Enum HelperLineOptions
        DontShowHelperLines
        ShowAlways
        ShowOnModifierKey
    End Enum

    Public Enum ScaleModes
        [Integer]
        Fractional
    End Enum

End Namespace

Namespace GMap.NET.WindowsForms.Markers

    ''' <summary>A marker drawn as the given bitmap, centred on its position.</summary>
    Public Class GMarkerGoogle
        Inherits GMapMarker
        Private ReadOnly bmp As Bitmap

        Public Sub New(p As PointLatLng, image As Bitmap)
            MyBase.New(p)
            bmp = image
            If bmp IsNot Nothing Then
                HitSize = bmp.Size
                HitOffset = New Point(-bmp.Width \ 2, -bmp.Height \ 2)
            End If
        End Sub

        Public Overrides Sub OnRender(g As Graphics)
            If bmp Is Nothing Then Return
            g.DrawImage(bmp, LocalPosition.X + HitOffset.X, LocalPosition.Y + HitOffset.Y, bmp.Width, bmp.Height)
        End Sub
    End Class

End Namespace

Namespace GMap.NET.WindowsForms.ToolTips
    ''' <summary>Imported by the program but unused; marker tool-tips are shown by GMapControl itself.</summary>
    Public Enum MarkerTooltipMode
        OnMouseOver
        Never
        Always
    End Enum
End Namespace
