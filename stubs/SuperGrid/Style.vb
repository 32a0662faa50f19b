' Stand-in for DevComponents SuperGrid (commercial, not to be had here): the Style namespace, i.e.
' the header/cell backgrounds, alignment and the tri-state boolean, plus the style holders that
' columns and group headers expose (HeaderStyles.Default/MouseOver, CellStyles.Default).
Imports System.Drawing.Drawing2D

Namespace DevComponents.DotNetBar.SuperGrid.Style

    Public Enum Tbool
        NotSet
        [True]
        [False]
    End Enum

    Public Enum Alignment
        NotSet
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

    ' A solid colour (Color1) or a vertical gradient Color1 -> Color2.
    Public Class Background
        Public Property Color1 As Color
        Public Property Color2 As Color

        Public Sub New()
        End Sub

        Public Sub New(color1 As Color)
            Me.Color1 = color1
        End Sub

        Public Sub New(color1 As Color, color2 As Color)
            Me.Color1 = color1
            Me.Color2 = color2
        End Sub

        ' Nothing to paint when both colours are fully transparent (also Color.Empty).
        Friend ReadOnly Property IsEmpty As Boolean
            Get
                Return Color1.A = 0 AndAlso Color2.A = 0
            End Get
        End Property

        Friend Sub Fill(g As Graphics, r As Rectangle)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            If Color2.A = 0 OrElse Color2 = Color1 Then
                Using b As New SolidBrush(Color1)
                    g.FillRectangle(b, r)
                End Using
            Else
                Using b As New LinearGradientBrush(New Rectangle(r.X, r.Y - 1, r.Width, r.Height + 2), Color1, Color2, LinearGradientMode.Vertical)
                    g.FillRectangle(b, r)
                End Using
            End If
        End Sub
    End Class

    ' One visual state of a header or cell. Setting a member repaints the owning grid.
    Public Class GridVisualStyle
        Private ReadOnly _changed As Action
        Private _background As Background
        Private _image As Image
        Private _allowWrap As Tbool = Tbool.NotSet
        Private _alignment As Alignment = Alignment.NotSet

        Friend Sub New(changed As Action)
            _changed = changed
        End Sub

        ' Never Nothing when read: an unset background reads as an empty one (all channels 0).
        Public Property Background As Background
            Get
                If _background Is Nothing Then _background = New Background()
                Return _background
            End Get
            Set(value As Background)
                _background = value
                _changed()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                _changed()
            End Set
        End Property

        Public Property AllowWrap As Tbool
            Get
                Return _allowWrap
            End Get
            Set(value As Tbool)
                _allowWrap = value
                _changed()
            End Set
        End Property

        Public Property Alignment As Alignment
            Get
                Return _alignment
            End Get
            Set(value As Alignment)
                _alignment = value
                _changed()
            End Set
        End Property

        Friend ReadOnly Property HasBackground As Boolean
            Get
                Return _background IsNot Nothing AndAlso Not _background.IsEmpty
            End Get
        End Property
    End Class

    ' The Default and MouseOver states (HeaderStyles, CellStyles).
    Public Class GridVisualStyles
        Public ReadOnly Property [Default] As GridVisualStyle
        Public ReadOnly Property MouseOver As GridVisualStyle

        Friend Sub New(changed As Action)
            [Default] = New GridVisualStyle(changed)
            MouseOver = New GridVisualStyle(changed)
        End Sub
    End Class

End Namespace
