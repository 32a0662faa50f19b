' Stand-in for DevComponents DotNetBar (commercial, not to be had here): the items (BaseItem and its
' kinds). Items are not controls: a host (MetroShell, MetroStatusBar, a popup menu) shows each item
' through a ToolStripItem that the item makes and keeps in step with its properties.
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace DevComponents.DotNetBar

    Friend Interface IItemOwner
        Sub ItemsChanged()
    End Interface

    Public Class PopupOpenEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

    Public Class RoundRectangleShapeDescriptor
        Public Sub New()
        End Sub
        Public Sub New(cornerSize As Integer)
            Me.CornerSize = cornerSize
        End Sub
        Public Property CornerSize As Integer
    End Class

    Friend Module ItemText
        ' The symbol fonts are absent: a symbol shows as a short text, a sign for a few well-known
        ' glyphs, else the tooltip or the name of its owner.
        Function Glyph(symbol As String, tooltip As String, name As String) As String
            If String.IsNullOrEmpty(symbol) Then Return ""
            Dim code As Integer = 0
            If symbol.Length = 1 Then code = AscW(symbol(0)) Else Integer.TryParse(symbol, code)
            Select Case code
                Case &HF057 : Return ChrW(&H2716)
                Case &HF071 : Return ChrW(&H26A0)
                Case &HF05A : Return ChrW(&H2139)
                Case &HF059 : Return "?"
                Case &HF058, &HF00C : Return ChrW(&H2714)
                Case &HF110 : Return ChrW(&H21BB)
                Case &HF017 : Return ChrW(&H25F7)
            End Select
            If Not String.IsNullOrEmpty(tooltip) Then Return tooltip
            Return If(name, "")
        End Function

        Function Join(glyph As String, text As String) As String
            If glyph = "" Then Return text
            If String.IsNullOrEmpty(text) OrElse text.Trim() = "" Then Return glyph
            Return glyph & "  " & text
        End Function

        Function Contrast(c As Color) As Color
            If c.IsEmpty Then Return Color.Black
            Return If(c.GetBrightness() < 0.55F, Color.White, Color.Black)
        End Function
    End Module

    ''' <summary>Item list of a ButtonItem (SubItems) or of a host control (Items).</summary>
    Public Class SubItemsCollection
        Inherits Collection(Of BaseItem)

        Private ReadOnly _owner As IItemOwner

        Friend Sub New(owner As IItemOwner)
            _owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As BaseItem
            Get
                Return Me.FirstOrDefault(Function(i) i.Name = name)
            End Get
        End Property

        Public Overloads Function Contains(name As String) As Boolean
            Return Me(name) IsNot Nothing
        End Function

        Public Overloads Sub Remove(name As String)
            Dim it = Me(name)
            If it IsNot Nothing Then Remove(it)
        End Sub

        Public Sub AddRange(items As BaseItem())
            For Each it In items
                Add(it)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseItem)
            MyBase.InsertItem(index, item)
            item.Owner = _owner
            _owner.ItemsChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As BaseItem)
            MyBase.SetItem(index, item)
            item.Owner = _owner
            _owner.ItemsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            _owner.ItemsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each it In Me
                it.Owner = Nothing
            Next
            MyBase.ClearItems()
            _owner.ItemsChanged()
        End Sub
    End Class

    <ToolboxItem(False), DesignTimeVisible(False)>
    Public MustInherit Class BaseItem
        Inherits Component
        Implements IItemOwner

        Private _name As String = ""
        Private _text As String = ""
        Private _tooltip As String = ""
        Private _symbol As String = ""
        Private _symbolColor As Color = Color.Empty
        Private _visible As Boolean = True
        Private _enabled As Boolean = True
        Private _beginGroup As Boolean
        Private _alignment As eItemAlignment = eItemAlignment.Near
        Private ReadOnly _subItems As SubItemsCollection

        Friend Owner As IItemOwner
        Friend View As ToolStripItem

        Public Sub New()
            _subItems = New SubItemsCollection(Me)
        End Sub

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = If(value, "")
                Changed()
            End Set
        End Property

        Public Overridable Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Changed()
            End Set
        End Property

        Public Property Tag As Object

        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = If(value, "")
                Changed()
            End Set
        End Property

        Public Property Symbol As String
            Get
                Return _symbol
            End Get
            Set(value As String)
                _symbol = If(value, "")
                Changed()
            End Set
        End Property

        Public Property SymbolColor As Color
            Get
                Return _symbolColor
            End Get
            Set(value As Color)
                _symbolColor = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' SymbolSet and SymbolSize are only stored in this stub and change nothing that is shown;
        ''' in DotNetBar they choose the symbol font and the size the symbol is drawn at.
        ''' </summary>
        Public Property SymbolSet As eSymbolSet
        Public Property SymbolSize As Single

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Changed()
            End Set
        End Property

        Public Property BeginGroup As Boolean
            Get
                Return _beginGroup
            End Get
            Set(value As Boolean)
                If _beginGroup = value Then Return
                _beginGroup = value
                If Owner IsNot Nothing Then Owner.ItemsChanged()
            End Set
        End Property

        Public Property ItemAlignment As eItemAlignment
            Get
                Return _alignment
            End Get
            Set(value As eItemAlignment)
                If _alignment = value Then Return
                _alignment = value
                If Owner IsNot Nothing Then Owner.ItemsChanged()
            End Set
        End Property

        ''' <summary>
        ''' Stretch is only stored in this stub; in DotNetBar it lets the item take the free width
        ''' of its container.
        ''' </summary>
        Public Property Stretch As Boolean

        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return _subItems
            End Get
        End Property

        Public Sub Refresh()
            Changed()
            If View IsNot Nothing Then View.Invalidate()
        End Sub

        Public Overrides Function ToString() As String
            Return _text
        End Function

        Protected Sub Changed()
            If View Is Nothing Then Return
            UpdateView(View)
            If View.Owner IsNot Nothing Then View.Owner.PerformLayout()
        End Sub

        ''' <summary>Glyph text in place of the symbol ("" without symbol).</summary>
        Protected Function GlyphText() As String
            Return Glyph(_symbol, _tooltip, _name)
        End Function

        Friend Function MakeView(inMenu As Boolean) As ToolStripItem
            View = CreateView(inMenu)
            UpdateView(View)
            Return View
        End Function

        Protected Friend Overridable Function CreateView(inMenu As Boolean) As ToolStripItem
            Return New ToolStripLabel()
        End Function

        Protected Friend Overridable Sub UpdateView(v As ToolStripItem)
            v.Text = Join(GlyphText(), _text)
            v.ToolTipText = If(_tooltip <> "", _tooltip, _text)
            v.Available = _visible
            v.Enabled = _enabled
        End Sub

        Friend Overridable Sub ItemsChanged() Implements IItemOwner.ItemsChanged
            Changed()
        End Sub
    End Class

    Public Class ButtonItem
        Inherits BaseItem

        Public Event Click As EventHandler
        Public Event PopupOpen(sender As Object, e As PopupOpenEventArgs)
        Public Event PopupShowing As EventHandler
        Public Event PopupClose As EventHandler

        Private _menu As ContextMenuStrip
        Private _openedByMouse As Boolean
        Private Const ArrowZone As Integer = 16

        Public Sub New()
        End Sub

        Public Sub New(sItemName As String, ItemText As String)
            Name = sItemName
            Text = ItemText
        End Sub

        Public Property AutoExpandOnClick As Boolean
        ''' <summary>
        ''' ShowSubItems and SplitButton are only stored in this stub. Whether a drop-down opens
        ''' depends only on HasPopup and the arrow zone, whereas in DotNetBar ShowSubItems False
        ''' hides the sub-items and SplitButton draws a separate arrow part.
        ''' </summary>
        Public Property ShowSubItems As Boolean = True
        Public Property SplitButton As Boolean
        Public Property ButtonStyle As eButtonStyle
        ''' <summary>
        ''' ImagePaddingHorizontal, PopupWidth, PopupSide, PopupType and Shape are only stored in
        ''' this stub. The menu is always a plain ContextMenuStrip opened at the bottom left of the
        ''' button, whereas DotNetBar uses these for the layout, shape and placement of the button
        ''' and its popup.
        ''' </summary>
        Public Property ImagePaddingHorizontal As Integer
        Public Property PopupWidth As Integer
        Public Property PopupSide As ePopupSide
        Public Property PopupType As ePopupType
        Public Property Shape As RoundRectangleShapeDescriptor

        ''' <summary>True when a click may open a drop-down of sub-items.</summary>
        Friend ReadOnly Property HasPopup As Boolean
            Get
                Return SubItems.Count > 0 OrElse AutoExpandOnClick OrElse PopupOpenEvent IsNot Nothing
            End Get
        End Property

        Friend Overridable Sub DoClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Shows the sub-items as a menu at a screen point.</summary>
        Public Sub Popup(p As Point)
            ShowPopup(Nothing, p)
        End Sub

        Public Sub ClosePopup()
            If _menu IsNot Nothing AndAlso _menu.Visible Then _menu.Close()
            Dim mi = TryCast(View, ToolStripMenuItem)
            If mi IsNot Nothing AndAlso mi.DropDown.Visible Then mi.HideDropDown()
        End Sub

        ''' <summary>Raises PopupOpen and PopupShowing; False when a handler cancelled.</summary>
        Private Function RaiseOpening() As Boolean
            Dim e As New PopupOpenEventArgs()
            RaiseEvent PopupOpen(Me, e)
            If e.Cancel Then Return False
            RaiseEvent PopupShowing(Me, EventArgs.Empty)
            Return True
        End Function

        ''' <summary>Opens the menu at pt: client point of ctl, or screen point when ctl is Nothing.</summary>
        Friend Sub ShowPopup(ctl As Control, pt As Point)
            If Not RaiseOpening() Then Return
            If _menu Is Nothing Then
                _menu = New ContextMenuStrip()
                AddHandler _menu.Closed, Sub(s, e) RaiseEvent PopupClose(Me, EventArgs.Empty)
            End If
            FillMenu(_menu.Items)
            If _menu.Items.Count = 0 Then Return
            If ctl Is Nothing Then _menu.Show(pt) Else _menu.Show(ctl, pt)
        End Sub

        Friend Sub FillMenu(target As ToolStripItemCollection)
            target.Clear()
            For Each it In SubItems
                If it.BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator())
                target.Add(it.MakeView(True))
            Next
        End Sub

        Friend Overrides Sub ItemsChanged()
            If _menu IsNot Nothing AndAlso _menu.Visible Then FillMenu(_menu.Items)
            Dim mi = TryCast(View, ToolStripMenuItem)
            If mi IsNot Nothing Then FillMenu(mi.DropDownItems)
            Changed()
        End Sub

        Protected Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            If inMenu Then
                Dim mi As New ToolStripMenuItem()
                FillMenu(mi.DropDownItems)
                AddHandler mi.Click, Sub(s, e) DoClick()
                AddHandler mi.DropDownOpening, Sub(s, e)
                                                   If RaiseOpening() Then FillMenu(mi.DropDownItems)
                                               End Sub
                AddHandler mi.DropDownClosed, Sub(s, e) RaiseEvent PopupClose(Me, EventArgs.Empty)
                Return mi
            End If
            ' On a bar: a click on the arrow part (or anywhere when AutoExpandOnClick or no Click
            ' handler) opens the drop-down; otherwise the button raises Click.
            Dim b As New ToolStripButton()
            b.AutoToolTip = False
            AddHandler b.MouseDown, Sub(s As Object, e As MouseEventArgs)
                                        _openedByMouse = False
                                        If e.Button <> MouseButtons.Left OrElse Not HasPopup Then Return
                                        If AutoExpandOnClick OrElse ClickEvent Is Nothing OrElse e.X >= b.Width - ArrowZone Then
                                            _openedByMouse = True
                                            If b.Owner IsNot Nothing Then ShowPopup(b.Owner, New Point(b.Bounds.Left, b.Bounds.Bottom))
                                        End If
                                    End Sub
            AddHandler b.Click, Sub(s, e)
                                    If _openedByMouse Then
                                        _openedByMouse = False
                                    Else
                                        DoClick()
                                    End If
                                End Sub
            Return b
        End Function

        Protected Friend Overrides Sub UpdateView(v As ToolStripItem)
            MyBase.UpdateView(v)
            If TypeOf v Is ToolStripButton Then
                ' Bar look: a symbol alone stands for the button unless ButtonStyle asks for text too.
                Dim g = GlyphText()
                If g <> "" AndAlso ButtonStyle = eButtonStyle.Default Then v.Text = g
                If HasPopup Then v.Text &= " " & ChrW(&H25BE)
            End If
            If Not SymbolColor.IsEmpty AndAlso Symbol <> "" Then v.ForeColor = SymbolColor
        End Sub
    End Class

    Public Class LabelItem
        Inherits BaseItem

        Private _foreColor As Color = Color.Empty
        Private _font As Font
        Private _width As Integer

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                Changed()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' BackColor, SingleLineColor, the border and padding properties and TextLineAlignment are
        ''' only stored in this stub, whereas DotNetBar draws the label with them. Only
        ''' TextAlignment takes effect here: Near, Center and Far become middle-left, middle-centre
        ''' and middle-right.
        ''' </summary>
        Public Property BackColor As Color
        Public Property SingleLineColor As Color
        Public Property BorderSide As eBorderSide
        Public Property BorderType As eBorderType
        Public Property PaddingBottom As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property TextAlignment As StringAlignment = StringAlignment.Near
        Public Property TextLineAlignment As StringAlignment = StringAlignment.Center

        Protected Friend Overrides Sub UpdateView(v As ToolStripItem)
            MyBase.UpdateView(v)
            If _font IsNot Nothing Then v.Font = _font
            If Not _foreColor.IsEmpty Then
                v.ForeColor = _foreColor
            ElseIf Symbol <> "" AndAlso Not SymbolColor.IsEmpty Then
                v.ForeColor = SymbolColor
            End If
            v.TextAlign = If(TextAlignment = StringAlignment.Far, ContentAlignment.MiddleRight,
                          If(TextAlignment = StringAlignment.Center, ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft))
            If _width > 0 Then
                v.AutoSize = False
                v.Size = New Size(_width, TextRenderer.MeasureText(If(v.Text = "", "X", v.Text), v.Font).Height + 4)
            End If
        End Sub
    End Class

    Public Class SwitchButtonItem
        Inherits BaseItem

        Public Event ValueChanged As EventHandler
        Private _value As Boolean

        Public Property Value As Boolean
            Get
                Return _value
            End Get
            Set(v As Boolean)
                If _value = v Then Return
                _value = v
                Changed()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property OnText As String = "ON"
        Public Property OffText As String = "OFF"
        ''' <summary>
        ''' ButtonWidth and SwitchWidth are only stored in this stub. The switch shows as a
        ''' checkable button with a text, not as the sliding switch that DotNetBar draws.
        ''' </summary>
        Public Property ButtonWidth As Integer
        Public Property SwitchWidth As Integer

        Protected Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Dim b As New ToolStripButton() With {.AutoToolTip = False}
            AddHandler b.Click, Sub(s, e) Value = Not Value
            Return b
        End Function

        Protected Friend Overrides Sub UpdateView(v As ToolStripItem)
            MyBase.UpdateView(v)
            v.Text = Join(Text, If(_value, ChrW(&H25C9) & " " & OnText, ChrW(&H25CB) & " " & OffText))
            Dim b = TryCast(v, ToolStripButton)
            If b IsNot Nothing Then b.Checked = _value
        End Sub
    End Class

    Public Class ComboBoxItem
        Inherits BaseItem

        Public Event SelectedIndexChanged As EventHandler
        Private ReadOnly _combo As New ToolStripComboBox()

        Public Sub New()
            _combo.DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler _combo.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return _combo.Items
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return _combo.SelectedIndex
            End Get
            Set(value As Integer)
                _combo.SelectedIndex = value
            End Set
        End Property

        Public Property ComboWidth As Integer
            Get
                Return _combo.Width
            End Get
            Set(value As Integer)
                _combo.Width = value
            End Set
        End Property

        Public Property DropDownHeight As Integer
            Get
                Return _combo.DropDownHeight
            End Get
            Set(value As Integer)
                _combo.DropDownHeight = value
            End Set
        End Property

        Public Property DropDownWidth As Integer
            Get
                Return _combo.DropDownWidth
            End Get
            Set(value As Integer)
                _combo.DropDownWidth = value
            End Set
        End Property

        ''' <summary>
        ''' ItemHeight is only stored in this stub; the list keeps the usual item height of a
        ''' ToolStripComboBox.
        ''' </summary>
        Public Property ItemHeight As Integer

        Protected Friend Overrides Function CreateView(inMenu As Boolean) As ToolStripItem
            Return _combo
        End Function

        Protected Friend Overrides Sub UpdateView(v As ToolStripItem)
            v.ToolTipText = If(Tooltip <> "", Tooltip, Text)
            v.Available = Visible
            v.Enabled = Enabled
        End Sub
    End Class

    ''' <summary>Colour item: a click opens a colour dialog; the pick raises SelectedColorChanged.</summary>
    Public Class ColorPickerDropDown
        Inherits ButtonItem

        Public Event SelectedColorChanged As EventHandler
        Private _color As Color = Color.Empty

        Public Property SelectedColor As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                If _color.ToArgb() = value.ToArgb() AndAlso _color.IsEmpty = value.IsEmpty Then Return
                _color = value
                Changed()
                RaiseEvent SelectedColorChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' In this stub a click raises Click and then opens the standard ColorDialog, unlike
        ''' DotNetBar, whose item opens a drop-down of colour swatches.
        ''' </summary>
        Friend Overrides Sub DoClick()
            MyBase.DoClick()
            Using dlg As New ColorDialog()
                If Not _color.IsEmpty Then dlg.Color = _color
                If dlg.ShowDialog() = DialogResult.OK Then
                    _color = Color.Empty
                    SelectedColor = dlg.Color
                End If
            End Using
        End Sub

        Protected Friend Overrides Sub UpdateView(v As ToolStripItem)
            MyBase.UpdateView(v)
            If Not _color.IsEmpty Then v.Text = ChrW(&H25A0) & " " & v.Text
        End Sub
    End Class

    ''' <summary>
    ''' An empty class in this stub, so it shows only as the plain label that BaseItem makes, unlike
    ''' DotNetBar, whose MicroChartItem draws a small chart from its data.
    ''' </summary>
    Public Class MicroChartItem
        Inherits BaseItem
    End Class

End Namespace
