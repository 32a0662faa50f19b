' Stand-in for DevComponents DotNetBar (commercial, not to be had here): the controls of namespace
' DevComponents.DotNetBar.Controls, each built on the nearest WinForms control and painted plainly.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar.Controls

    Public Class CheckBoxX
        Inherits CheckBox

        Private _cbStyle As eCheckBoxStyle = eCheckBoxStyle.CheckBox

        ''' <summary>RadioButton: drawn as a radio button, one checked among its radio siblings.</summary>
        Public Property CheckBoxStyle As eCheckBoxStyle
            Get
                Return _cbStyle
            End Get
            Set(value As eCheckBoxStyle)
                _cbStyle = value
                AutoCheck = (value <> eCheckBoxStyle.RadioButton)
                Invalidate()
            End Set
        End Property

        Public Property CheckValue As Object = "Y"
        Public Property FocusCuesEnabled As Boolean = True
        Public Property Style As eDotNetBarStyle
        Public ReadOnly Property BackgroundStyle As New ElementStyle()

        Protected Overrides Sub OnClick(e As EventArgs)
            If _cbStyle = eCheckBoxStyle.RadioButton Then Checked = True
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If _cbStyle = eCheckBoxStyle.RadioButton AndAlso Checked AndAlso Parent IsNot Nothing Then
                For Each c In Parent.Controls.OfType(Of CheckBoxX)()
                    If c IsNot Me AndAlso c.CheckBoxStyle = eCheckBoxStyle.RadioButton Then c.Checked = False
                Next
            End If
            MyBase.OnCheckedChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _cbStyle <> eCheckBoxStyle.RadioButton Then
                MyBase.OnPaint(e)
                Return
            End If
            Dim g = e.Graphics
            g.Clear(BackColor)
            Dim y = (Height - 13) \ 2
            ControlPaint.DrawRadioButton(g, 1, y, 13, 13, If(Checked, ButtonState.Checked, ButtonState.Normal))
            TextRenderer.DrawText(g, Text, Font, New Rectangle(18, 0, Width - 18, Height), If(Enabled, ForeColor, SystemColors.GrayText),
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
        End Sub
    End Class

    ''' <summary>On/off switch: shows OnText or OffText; a click (or Space) toggles Value.</summary>
    Public Class SwitchButton
        Inherits Control

        Public Event ValueChanged As EventHandler
        Private _value As Boolean
        Private _onText As String = "ON"
        Private _offText As String = "OFF"

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            Size = New Size(66, 22)
        End Sub

        Public Property Value As Boolean
            Get
                Return _value
            End Get
            Set(v As Boolean)
                If _value = v Then Return
                _value = v
                Invalidate()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property OnText As String
            Get
                Return _onText
            End Get
            Set(v As String)
                _onText = v
                Invalidate()
            End Set
        End Property

        Public Property OffText As String
            Get
                Return _offText
            End Get
            Set(v As String)
                _offText = v
                Invalidate()
            End Set
        End Property

        Public Property OnBackColor As Color = Color.FromArgb(92, 184, 92)
        Public Property OffBackColor As Color = Color.FromArgb(225, 225, 225)
        Public Property Style As eDotNetBarStyle
        Public ReadOnly Property BackgroundStyle As New ElementStyle()

        Protected Overrides Sub OnClick(e As EventArgs)
            Focus()
            Value = Not Value
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Space Then Value = Not Value
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Dim r = New Rectangle(0, 0, Width - 1, Height - 1)
            Dim thumbW = Math.Max(10, Width \ 4)
            Using b As New SolidBrush(If(_value, OnBackColor, OffBackColor))
                g.FillRectangle(b, r)
            End Using
            g.DrawRectangle(SystemPens.ControlDark, r)
            Dim thumb = If(_value, New Rectangle(Width - thumbW - 2, 2, thumbW, Height - 5), New Rectangle(2, 2, thumbW, Height - 5))
            g.FillRectangle(SystemBrushes.ControlDarkDark, thumb)
            Dim textRect = If(_value, New Rectangle(2, 0, Width - thumbW - 4, Height), New Rectangle(thumbW + 4, 0, Width - thumbW - 6, Height))
            TextRenderer.DrawText(g, If(_value, _onText, _offText), Font, textRect, If(_value, Color.White, Color.Black),
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            If Focused Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(ClientRectangle, -1, -1))
        End Sub
    End Class

    ''' <summary>Slider: its Text on the left, then a track; mouse or arrow keys move Value by Step.</summary>
    Public Class Slider
        Inherits Control

        Public Event ValueChanged As EventHandler
        Private _value As Integer
        Private _min As Integer = 0
        Private _max As Integer = 100
        Private _labelWidth As Integer = 38

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            Size = New Size(200, 23)
        End Sub

        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(v As Integer)
                v = Math.Max(_min, Math.Min(_max, v))
                If _value = v Then Return
                _value = v
                Invalidate()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Minimum As Integer
            Get
                Return _min
            End Get
            Set(v As Integer)
                _min = v
                If _value < v Then Value = v
                Invalidate()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _max
            End Get
            Set(v As Integer)
                _max = v
                If _value > v Then Value = v
                Invalidate()
            End Set
        End Property

        Public Property LabelWidth As Integer
            Get
                Return _labelWidth
            End Get
            Set(v As Integer)
                _labelWidth = v
                Invalidate()
            End Set
        End Property

        Public Property [Step] As Integer = 1
        Public Property TrackMarker As Boolean = True
        Public Property FocusCuesEnabled As Boolean = True
        Public Property Style As eDotNetBarStyle
        Public ReadOnly Property BackgroundStyle As New ElementStyle()

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(v As String)
                MyBase.Text = v
                Invalidate()
            End Set
        End Property

        Private Function TrackRect() As Rectangle
            Dim x0 = If(String.IsNullOrEmpty(Text), 0, _labelWidth) + 8
            Return New Rectangle(x0, Height \ 2 - 2, Math.Max(1, Width - x0 - 8), 4)
        End Function

        Private Sub SetFromX(x As Integer)
            Dim t = TrackRect()
            If _max <= _min Then Return
            Dim v = _min + CInt(Math.Round((x - t.Left) / CDbl(t.Width) * (_max - _min)))
            Dim st = Math.Max(1, Me.Step)
            v = _min + CInt(Math.Round((v - _min) / CDbl(st))) * st
            Value = v
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            If e.Button = MouseButtons.Left Then SetFromX(e.X)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then SetFromX(e.X)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            If keyData = Keys.Left OrElse keyData = Keys.Right Then Return True
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Left Then Value -= Math.Max(1, Me.Step)
            If e.KeyCode = Keys.Right Then Value += Math.Max(1, Me.Step)
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(BackColor)
            If Not String.IsNullOrEmpty(Text) Then
                TextRenderer.DrawText(g, Text, Font, New Rectangle(0, 0, _labelWidth + 6, Height), ForeColor,
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End If
            Dim t = TrackRect()
            g.FillRectangle(SystemBrushes.ControlDark, t)
            Dim x = t.Left + If(_max > _min, CInt((_value - _min) / CDbl(_max - _min) * t.Width), 0)
            g.FillRectangle(SystemBrushes.Highlight, New Rectangle(t.Left, t.Top, x - t.Left, t.Height))
            g.FillRectangle(SystemBrushes.ControlDarkDark, New Rectangle(x - 4, 2, 8, Height - 4))
            If Focused AndAlso FocusCuesEnabled Then ControlPaint.DrawFocusRectangle(g, ClientRectangle)
        End Sub
    End Class

    Public Class ProgressBarX
        Inherits ProgressBar

        ''' <summary>
        ''' ColorTable is only stored. DotNetBar tints the bar by this value (for instance a paused
        ''' or error colour), but this stub leaves the base ProgressBar's colours in place.
        ''' </summary>
        Public Property ColorTable As eProgressBarItemColor
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
    End Class

    Public Class TextBoxX
        Inherits TextBox

        Public ReadOnly Property Border As New ElementStyle()
        Public Property FocusHighlightColor As Color
        ''' <summary>
        ''' FocusHighlightEnabled and FocusHighlightColor are only stored. DotNetBar fills the box
        ''' with FocusHighlightColor while it has focus, but here the base TextBox background never
        ''' changes on focus.
        ''' </summary>
        Public Property FocusHighlightEnabled As Boolean
        Public Property DisabledBackColor As Color
        ''' <summary>
        ''' PreventEnterBeep is ignored. Enter reaches the base TextBox unchanged, so its default
        ''' handling of that key remains, unlike DotNetBar, which swallows the beep when this is
        ''' true.
        ''' </summary>
        Public Property PreventEnterBeep As Boolean
        ''' <summary>
        ''' WatermarkText is only stored. DotNetBar draws it greyed inside an empty box, but this
        ''' stub paints nothing extra, so an empty box stays blank.
        ''' </summary>
        Public Property WatermarkText As String
    End Class

    Public Class ComboBoxEx
        Inherits ComboBox

        Public Property Style As eDotNetBarStyle

        ' Kept, not applied: the list draws its items itself (their text, e.g. ComboItem.Text).
        Public Shadows Property DrawMode As DrawMode
    End Class

    ''' <summary>
    ''' This adds nothing to DataGridView, so the grid keeps the plain WinForms look instead of
    ''' DotNetBar's themed colours.
    ''' </summary>
    Public Class DataGridViewX
        Inherits DataGridView
    End Class

    ''' <summary>
    ''' Container with a caption (its Text). Children go into an inner panel below the caption, so
    ''' their designer locations are relative to the area under the caption.
    ''' </summary>
    Public Class GroupPanel
        Inherits Panel

        Private ReadOnly _inner As Panel

        Public Sub New()
            _inner = New Panel() With {.Dock = DockStyle.Fill, .BackColor = Color.Transparent}
            Controls.Add(_inner)
            UpdateCaption()
        End Sub

        Public Property CanvasColor As Color
        Public Property DisabledBackColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public ReadOnly Property Style As New ElementStyle()
        Public ReadOnly Property StyleMouseDown As New ElementStyle()
        Public ReadOnly Property StyleMouseOver As New ElementStyle()

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(v As String)
                MyBase.Text = v
                Invalidate()
            End Set
        End Property

        Private Sub UpdateCaption()
            Padding = New Padding(2, Font.Height + 6, 2, 2)
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            UpdateCaption()
        End Sub

        Protected Overrides Function CreateControlsInstance() As Control.ControlCollection
            Return New InnerCollection(Me)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim cap = Padding.Top
            Using b As New SolidBrush(ControlPaint.Light(SystemColors.ControlDark, 0.6F))
                g.FillRectangle(b, 0, 0, Width, cap - 2)
            End Using
            g.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
            Using bold As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(g, Text, bold, New Rectangle(0, 0, Width, cap - 2), Color.Black,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End Using
        End Sub

        ''' <summary>Sends added controls to the inner panel.</summary>
        Private Class InnerCollection
            Inherits Control.ControlCollection

            Private ReadOnly _group As GroupPanel

            Public Sub New(owner As GroupPanel)
                MyBase.New(owner)
                _group = owner
            End Sub

            Public Overrides Sub Add(value As Control)
                If _group._inner Is Nothing OrElse value Is _group._inner Then
                    MyBase.Add(value)
                Else
                    _group._inner.Controls.Add(value)
                End If
            End Sub
        End Class
    End Class

End Namespace
