' Stand-in for DevComponents DotNetBar (commercial, not to be had here): the controls of namespace
' DevComponents.DotNetBar (ButtonX, LabelX, PanelEx, ExpandableSplitter, ContextMenuBar), each built
' on the nearest WinForms control and painted plainly. A symbol (icon-font glyph, font absent) shows
' as a short text.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar

    Public Class ButtonX
        Inherits Button

        Private _symbol As String = ""
        Private _symbolColor As Color = Color.Empty
        Private _hover, _down As Boolean

        Public Property Symbol As String
            Get
                Return _symbol
            End Get
            Set(value As String)
                _symbol = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property SymbolColor As Color
            Get
                Return _symbolColor
            End Get
            Set(value As Color)
                _symbolColor = value
                Invalidate()
            End Set
        End Property

        Public Property SymbolSet As eSymbolSet
        Public Property SymbolSize As Single
        ''' <summary>
        ''' Tooltip is read only as an argument to ItemText.Glyph when painting. This class opens no
        ''' tooltip window on hover, unlike DotNetBar's ButtonX, which pops the text up over the
        ''' button.
        ''' </summary>
        Public Property Tooltip As String = ""
        Public Property ColorTable As eButtonColor
        ''' <summary>
        ''' Style is stored and never read. DotNetBar picks the button's colour theme from it, but
        ''' here the look always comes from BackColor, ForeColor and the fixed border colours in
        ''' OnPaint.
        ''' </summary>
        Public Property Style As eDotNetBarStyle
        Public Property Shape As RoundRectangleShapeDescriptor
        Public Property TextAlignment As eButtonTextAlignment
        ''' <summary>
        ''' EnableMarkup is only stored here. DotNetBar parses tags such as &lt;b&gt; in Text when
        ''' it is set, but OnPaint here draws Text as given, so any tags appear as literal
        ''' characters.
        ''' </summary>
        Public Property EnableMarkup As Boolean

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            _hover = True : Invalidate() : MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            _hover = False : _down = False : Invalidate() : MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then _down = True : Invalidate()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _down = False : Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Dim back = BackColor
            If _down Then
                back = ControlPaint.Dark(back, 0.05F)
            ElseIf _hover Then
                back = ControlPaint.Light(back, 0.5F)
            End If
            Using b As New SolidBrush(back)
                g.FillRectangle(b, ClientRectangle)
            End Using
            ControlPaint.DrawBorder(g, ClientRectangle, If(Focused, Color.FromArgb(43, 87, 154), ControlPaint.Dark(BackColor, 0.1F)), ButtonBorderStyle.Solid)
            Dim flags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.WordBreak
            flags = flags Or If(TextAlignment = eButtonTextAlignment.Left, TextFormatFlags.Left,
                               If(TextAlignment = eButtonTextAlignment.Right, TextFormatFlags.Right, TextFormatFlags.HorizontalCenter))
            Dim fore = If(Enabled, ForeColor, SystemColors.GrayText)
            Dim glyph = ItemText.Glyph(_symbol, Tooltip, Name)
            If Text = "" AndAlso Not _symbolColor.IsEmpty AndAlso Enabled Then fore = _symbolColor
            Dim r = Rectangle.Inflate(ClientRectangle, -4, -2)
            TextRenderer.DrawText(g, ItemText.Join(glyph, Text), Font, r, fore, flags)
        End Sub
    End Class

    Public Class LabelX
        Inherits Label

        Private _symbol As String = ""
        Private _symbolColor As Color = Color.Empty
        Private _align As StringAlignment = StringAlignment.Near
        Private _lineAlign As StringAlignment = StringAlignment.Center
        Private _wordWrap As Boolean

        Public Property Symbol As String
            Get
                Return _symbol
            End Get
            Set(value As String)
                _symbol = If(value, "")
                Invalidate()
            End Set
        End Property

        Public Property SymbolColor As Color
            Get
                Return _symbolColor
            End Get
            Set(value As Color)
                _symbolColor = value
                Invalidate()
            End Set
        End Property

        Public Property TextAlignment As StringAlignment
            Get
                Return _align
            End Get
            Set(value As StringAlignment)
                _align = value
                Invalidate()
            End Set
        End Property

        Public Property TextLineAlignment As StringAlignment
            Get
                Return _lineAlign
            End Get
            Set(value As StringAlignment)
                _lineAlign = value
                Invalidate()
            End Set
        End Property

        Public Property WordWrap As Boolean
            Get
                Return _wordWrap
            End Get
            Set(value As Boolean)
                _wordWrap = value
                Invalidate()
            End Set
        End Property

        Public Property SymbolSet As eSymbolSet
        Public Property SymbolSize As Single
        Public Property ImageTextSpacing As Integer
        Public Property Tooltip As String = ""
        Public Property Style As eDotNetBarStyle
        ''' <summary>
        ''' As on ButtonX, EnableMarkup is only stored, so markup tags in Text are drawn literally
        ''' instead of being parsed as DotNetBar does.
        ''' </summary>
        Public Property EnableMarkup As Boolean
        Public ReadOnly Property BackgroundStyle As New ElementStyle()

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Dim r = ClientRectangle
            Dim glyph = ItemText.Glyph(_symbol, Tooltip, Name)
            If glyph <> "" Then
                Dim gc = If(_symbolColor.IsEmpty, ForeColor, _symbolColor)
                Using gf As Font = If(SymbolSize > 0, New Font(Font.FontFamily, SymbolSize * 0.75F, FontStyle.Bold), New Font(Font, FontStyle.Bold)),
                      br As New SolidBrush(gc), sf As New StringFormat()
                    sf.LineAlignment = StringAlignment.Center
                    If Text = "" Then
                        sf.Alignment = _align
                        g.DrawString(glyph, gf, br, r, sf)
                        Return
                    End If
                    Dim w = CInt(g.MeasureString(glyph, gf).Width) + Math.Max(ImageTextSpacing, 2)
                    g.DrawString(glyph, gf, br, New RectangleF(r.X, r.Y, w, r.Height), sf)
                    r = New Rectangle(r.X + w, r.Y, Math.Max(1, r.Width - w), r.Height)
                End Using
            End If
            Using br As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText)), sf As New StringFormat()
                sf.Alignment = _align
                sf.LineAlignment = _lineAlign
                If Not _wordWrap Then sf.FormatFlags = StringFormatFlags.NoWrap
                sf.Trimming = StringTrimming.EllipsisCharacter
                g.DrawString(Text, Font, br, r, sf)
            End Using
        End Sub
    End Class

    ''' <summary>Colour of a PanelEx style part: a scheme part or a plain colour.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ItemStyleColor
        Public Property ColorSchemePart As eColorSchemePart
        Public Property Color As Color = Color.Empty
        Public Property Alpha As Integer = 255
    End Class

    ''' <summary>The look of a PanelEx (only the border colour and the text alignment are drawn).</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ItemStyle
        Public Property Alignment As StringAlignment = StringAlignment.Center
        Public Property LineAlignment As StringAlignment = StringAlignment.Center
        Public ReadOnly Property BackColor1 As New ItemStyleColor()
        Public ReadOnly Property BackColor2 As New ItemStyleColor()
        Public ReadOnly Property BorderColor As New ItemStyleColor()
        Public ReadOnly Property ForeColor As New ItemStyleColor()
        Public Property Border As eBorderType
        Public Property GradientAngle As Integer
    End Class

    Public Class PanelEx
        Inherits Panel

        Public ReadOnly Property Style As New ItemStyle()
        Public Property CanvasColor As Color
        Public Property DisabledBackColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Style.Border <> eBorderType.None Then
                Dim bc = If(Style.BorderColor.Color.IsEmpty, SystemColors.ControlDark, Style.BorderColor.Color)
                ControlPaint.DrawBorder(e.Graphics, ClientRectangle, bc, ButtonBorderStyle.Solid)
            End If
            If Not String.IsNullOrEmpty(Text) Then
                Dim fc = If(Style.ForeColor.Color.IsEmpty, ForeColor, Style.ForeColor.Color)
                Using br As New SolidBrush(fc), sf As New StringFormat()
                    sf.Alignment = Style.Alignment
                    sf.LineAlignment = Style.LineAlignment
                    e.Graphics.DrawString(Text, Font, br, ClientRectangle, sf)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>Splitter bar; the program folds the side panel itself on Click/DoubleClick.</summary>
    Public Class ExpandableSplitter
        Inherits Splitter

        Public Sub New()
            SetStyle(ControlStyles.StandardClick Or ControlStyles.StandardDoubleClick, True)
        End Sub

        Public Property BackColor2 As Color
        Public Property ExpandFillColor As Color
        Public Property ExpandLineColor As Color
        Public Property GripDarkColor As Color
        Public Property GripLightColor As Color
        Public Property HotBackColor As Color
        Public Property HotBackColor2 As Color
        Public Property HotExpandFillColor As Color
        Public Property HotExpandLineColor As Color
        Public Property HotGripDarkColor As Color
        Public Property HotGripLightColor As Color
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property ExpandFillColorSchemePart As eColorSchemePart
        Public Property ExpandLineColorSchemePart As eColorSchemePart
        Public Property GripDarkColorSchemePart As eColorSchemePart
        Public Property GripLightColorSchemePart As eColorSchemePart
        Public Property HotBackColorSchemePart As eColorSchemePart
        Public Property HotBackColor2SchemePart As eColorSchemePart
        Public Property HotExpandFillColorSchemePart As eColorSchemePart
        Public Property HotExpandLineColorSchemePart As eColorSchemePart
        Public Property HotGripDarkColorSchemePart As eColorSchemePart
        Public Property HotGripLightColorSchemePart As eColorSchemePart
        Public Property Style As eSplitterStyle

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' A short grip in the middle shows where to click.
            Dim c = If(GripDarkColor.IsEmpty, SystemColors.ControlDark, GripDarkColor)
            Using br As New SolidBrush(c)
                If Height >= Width Then
                    e.Graphics.FillRectangle(br, 1, Height \ 2 - 20, Math.Max(1, Width - 2), 40)
                Else
                    e.Graphics.FillRectangle(br, Width \ 2 - 20, 1, 40, Math.Max(1, Height - 2))
                End If
            End Using
        End Sub
    End Class

    ''' <summary>Holder of context-menu items; hidden at run time (items open with Popup).</summary>
    Public Class ContextMenuBar
        Inherits Control
        Implements ISupportInitialize, IItemOwner

        Private ReadOnly _items As SubItemsCollection

        Public Sub New()
            _items = New SubItemsCollection(Me)
            Visible = False
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return _items
            End Get
        End Property

        Public Property AntiAlias As Boolean
        Public Property IsMaximized As Boolean
        Public Property Stretch As Boolean
        Public Property Style As eDotNetBarStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Sub ItemsChanged() Implements IItemOwner.ItemsChanged
        End Sub
    End Class

End Namespace
