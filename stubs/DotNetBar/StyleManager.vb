' Stand-in for DevComponents DotNetBar (commercial, not to be had here): the StyleManager component
' (one style for the whole application, applied as plain back/fore colours of the open windows) and
' the Validator.Highlighter (focus highlight of input controls).
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar.Metro.ColorTables

Namespace DevComponents.DotNetBar

    Public Class StyleManager
        Inherits Component

        ' The style is application-wide: every StyleManager instance shares it.
        Private Shared _style As eStyle = eStyle.Metro
        Private Shared _params As New MetroColorGeneratorParameters(Color.White, Color.FromArgb(43, 87, 154))
        Private Shared _tint As Color = Color.Empty
        Private Shared _isSet As Boolean

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ManagerStyle As eStyle
            Get
                Return _style
            End Get
            Set(value As eStyle)
                If _isSet AndAlso _style = value Then Return
                _style = value
                ApplyAll()
            End Set
        End Property

        Public Property MetroColorParameters As MetroColorGeneratorParameters
            Get
                Return _params
            End Get
            Set(value As MetroColorGeneratorParameters)
                If value Is Nothing Then Return
                _params = value
                ApplyAll()
            End Set
        End Property

        ''' <summary>
        ''' The tint is only stored and compared here; GetColors never reads it, so unlike
        ''' DotNetBar, where ManagerColorTint tints the current style's colours, setting it just
        ''' recolours the open windows with the untinted colours.
        ''' </summary>
        Public Property ManagerColorTint As Color
            Get
                Return _tint
            End Get
            Set(value As Color)
                If _tint = value Then Return
                _tint = value
                ApplyAll()
            End Set
        End Property

        ''' <summary>Canvas (window) and base (bars) colours of the current style.</summary>
        Private Shared Sub GetColors(ByRef canvas As Color, ByRef base As Color)
            If _style = eStyle.Metro Then
                canvas = If(_params.CanvasColor.IsEmpty, Color.White, _params.CanvasColor)
                base = If(_params.BaseColor.IsEmpty, Color.FromArgb(43, 87, 154), _params.BaseColor)
            ElseIf _style = eStyle.Office2016Black OrElse _style = eStyle.Office2010Black OrElse _style = eStyle.Office2007Black Then
                canvas = Color.FromArgb(212, 212, 212)
                base = Color.FromArgb(68, 68, 68)
            Else
                canvas = SystemColors.Control
                base = Color.FromArgb(43, 87, 154)
            End If
        End Sub

        Private Shared Sub ApplyAll()
            _isSet = True
            For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                Apply(f)
            Next
        End Sub

        ''' <summary>Colours a window that opens after the style was set.</summary>
        Friend Shared Sub ApplyCurrent(f As Form)
            If _isSet Then Apply(f)
        End Sub

        Private Shared Sub Apply(f As Form)
            Dim canvas, base As Color
            GetColors(canvas, base)
            f.BackColor = canvas
            f.ForeColor = Contrast(canvas)
            ApplyChildren(f, canvas, base)
        End Sub

        Private Shared Sub ApplyChildren(parent As Control, canvas As Color, base As Color)
            For Each c As Control In parent.Controls
                If TypeOf c Is MetroShell OrElse TypeOf c Is MetroStatusBar Then
                    c.BackColor = base
                    c.ForeColor = Contrast(base)
                ElseIf TypeOf c Is PanelEx OrElse TypeOf c Is Controls.GroupPanel OrElse TypeOf c Is MetroTabPanel Then
                    c.BackColor = canvas
                    c.ForeColor = Contrast(canvas)
                End If
                ApplyChildren(c, canvas, base)
            Next
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Validator

    Public Enum eHighlightColor
        None
        Blue
        Orange
        Red
        Green
        Custom
    End Enum

    ''' <summary>Gives the registered controls a highlight back colour while they have the focus.</summary>
    Public Class Highlighter
        Inherits Component

        Private ReadOnly _on As New Dictionary(Of Control, Color)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property FocusHighlightColor As eHighlightColor = eHighlightColor.Blue
        Public Property CustomHighlightColors As Color()
        ''' <summary>
        ''' Stored but never read here; highlighting works from SetHighlightOnFocus alone, while in
        ''' DotNetBar the Highlighter draws its focus highlight on this container.
        ''' </summary>
        Public Property ContainerControl As Control

        Public Sub SetHighlightOnFocus(c As Control, highlight As Boolean)
            If c Is Nothing Then Return
            RemoveHandler c.Enter, AddressOf OnEnter
            RemoveHandler c.Leave, AddressOf OnLeave
            _on.Remove(c)
            If Not highlight Then Return
            _on(c) = Color.Empty
            AddHandler c.Enter, AddressOf OnEnter
            AddHandler c.Leave, AddressOf OnLeave
        End Sub

        Public Function GetHighlightOnFocus(c As Control) As Boolean
            Return c IsNot Nothing AndAlso _on.ContainsKey(c)
        End Function

        Private Function HighlightColor() As Color
            Select Case FocusHighlightColor
                Case eHighlightColor.Custom
                    If CustomHighlightColors IsNot Nothing AndAlso CustomHighlightColors.Length > 0 Then
                        Return ControlPaint.LightLight(CustomHighlightColors(CustomHighlightColors.Length - 1))
                    End If
                Case eHighlightColor.Orange : Return Color.FromArgb(255, 236, 210)
                Case eHighlightColor.Red : Return Color.FromArgb(255, 220, 220)
                Case eHighlightColor.Green : Return Color.FromArgb(220, 245, 220)
                Case eHighlightColor.None : Return Color.Empty
            End Select
            Return Color.FromArgb(220, 235, 255)
        End Function

        Private Sub OnEnter(sender As Object, e As EventArgs)
            Dim c = CType(sender, Control)
            Dim hc = HighlightColor()
            If hc.IsEmpty Then Return
            _on(c) = c.BackColor
            c.BackColor = hc
        End Sub

        Private Sub OnLeave(sender As Object, e As EventArgs)
            Dim c = CType(sender, Control)
            If _on.ContainsKey(c) AndAlso Not _on(c).IsEmpty Then c.BackColor = _on(c)
        End Sub
    End Class

End Namespace
