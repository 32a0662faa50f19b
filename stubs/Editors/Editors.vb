' Stand-in for DevComponents DotNetBar Editors (commercial, not to be had here): ComboItem, the
' input-button settings, the editor enums and IntegerInput (a NumericUpDown inside a Control).
Imports System.ComponentModel
Imports DevComponents.DotNetBar

Namespace DevComponents.Editors

    Public Enum eDateTimePickerFormat
        Custom
    End Enum

    ' An entry of ComboBoxEx / ComboBoxItem; the combo shows ToString (or DisplayMember "Text").
    Public Class ComboItem
        Public Property Text As String = ""

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ' Settings of an input's button (ButtonDropDown, ButtonFreeText).
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class InputButtonSettings
        Public Event Changed As EventHandler
        Private _Visible As Boolean

        Public Property Shortcut As eShortcut
        Public Property Symbol As String = ""

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    ' Whole-number input: type the number or use the up/down arrows.
    Public Class IntegerInput
        Inherits Control
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler

        Private ReadOnly _Box As New NumericUpDown With {.Dock = DockStyle.Fill, .Minimum = Integer.MinValue, .Maximum = Integer.MaxValue}
        Private _Min As Integer = Integer.MinValue
        Private _Max As Integer = Integer.MaxValue
        Private _Initializing As Boolean

        Public Property BackgroundStyle As New ElementStyle
        Public Property ButtonFreeText As New InputButtonSettings
        ''' <summary>
        ''' ShowUpDown is only stored in this stub, and the up/down arrows of the inner
        ''' NumericUpDown always show; in DotNetBar this property decides whether the up/down button
        ''' is shown.
        ''' </summary>
        Public Property ShowUpDown As Boolean

        Public Sub New()
            Size = New Size(80, 22)
            Controls.Add(_Box)
            AddHandler _Box.ValueChanged, Sub(s, e) If Not _Initializing Then OnValueChanged(EventArgs.Empty)
        End Sub

        Public Property Value As Integer
            Get
                Return CInt(_Box.Value)
            End Get
            Set(value As Integer)
                _Box.Value = Math.Max(_Min, Math.Min(_Max, value))
            End Set
        End Property

        Public Property MinValue As Integer
            Get
                Return _Min
            End Get
            Set(value As Integer)
                _Min = value
                _Box.Minimum = value
            End Set
        End Property

        Public Property MaxValue As Integer
            Get
                Return _Max
            End Get
            Set(value As Integer)
                _Max = value
                _Box.Maximum = value
            End Set
        End Property

        Protected Overridable Sub OnValueChanged(e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            _Box.Focus()
        End Sub

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            _Box.BackColor = BackColor
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _Initializing = False
        End Sub
    End Class

End Namespace
