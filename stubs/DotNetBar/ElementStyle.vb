' Stand-in for DevComponents DotNetBar (commercial, not to be had here): the element style that
' DotNetBar controls expose (BackgroundStyle, Style, Border ...). It only holds the values that
' the designer files set; the controls that paint read BackColor, BackColor2 and TextColor.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    ''' <summary>
    ''' Declares the style enums and ElementStyle, a component whose BackColor, BackColor2,
    ''' TextColor and Font setters each raise StyleChanged on every assignment, even an unchanged
    ''' one. The gradient angle, scheme parts, borders, corners, padding and alignments are plain
    ''' auto-properties that raise nothing, and nothing in this file reads them.
    ''' </summary>
    Public Enum eCornerType
        Square
        Rounded
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
    End Enum

    Public Enum eStyleTextAlignment
        Near
        Center
        Far
    End Enum

    Public Enum eColorSchemePart
        None
        BarBackground
        BarBackground2
        BarDockedBorder
        ItemPressedBackground
        ItemPressedBackground2
        ItemText
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
    End Enum

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ElementStyle
        Inherits Component

        Public Event StyleChanged As EventHandler

        Private _BackColor As Color = Color.Empty
        Private _BackColor2 As Color = Color.Empty
        Private _TextColor As Color = Color.Empty
        Private _Font As Font

        Public Property Name As String = ""
        Public Property [Class] As String = ""
        Public Property Description As String = ""

        Public Property BackColor As Color
            Get
                Return _BackColor
            End Get
            Set(value As Color)
                _BackColor = value
                RaiseEvent StyleChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BackColor2 As Color
            Get
                Return _BackColor2
            End Get
            Set(value As Color)
                _BackColor2 = value
                RaiseEvent StyleChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return _TextColor
            End Get
            Set(value As Color)
                _TextColor = value
                RaiseEvent StyleChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _Font
            End Get
            Set(value As Font)
                _Font = value
                RaiseEvent StyleChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BackColorGradientAngle As Integer
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BorderColor As Color
        Public Property BorderColorSchemePart As eColorSchemePart
        Public Property BorderTopColorSchemePart As eColorSchemePart
        Public Property TextColorSchemePart As eColorSchemePart
        Public Property BorderBottom As eStyleBorderType
        Public Property BorderLeft As eStyleBorderType
        Public Property BorderRight As eStyleBorderType
        Public Property BorderTop As eStyleBorderType
        Public Property BorderBottomWidth As Integer
        Public Property BorderLeftWidth As Integer
        Public Property BorderRightWidth As Integer
        Public Property BorderTopWidth As Integer
        Public Property CornerType As eCornerType
        Public Property CornerDiameter As Integer
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property TextAlignment As eStyleTextAlignment
        Public Property TextLineAlignment As eStyleTextAlignment

    End Class

End Namespace
