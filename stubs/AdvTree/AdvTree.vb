' Stand-in for DevComponents AdvTree (commercial, not to be had here): a tree control painted by
' itself (rows indented by level, +/- button, check box, text) that the user expands, checks and
' selects; bound to a DataSource it builds one node per row (grouped by GroupingMembers) and, with
' View = Tile, shows them as tiles in a wrapping grid.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar
Imports DevComponents.AdvTree.Display

Namespace DevComponents.AdvTree

    Public Class AdvTree
        Inherits ScrollableControl
        Implements ISupportInitialize

        ''' <summary>
        ''' Only AfterCheck, AfterExpand and AfterCollapse are raised here, and nothing fires before
        ''' a change. Handlers therefore cannot cancel an expand or a check, as they can through
        ''' BeforeExpand and BeforeCheck on the real AdvTree.
        ''' </summary>
        Public Event AfterCheck(sender As Object, e As AdvTreeCellEventArgs)
        Public Event AfterExpand(sender As Object, e As AdvTreeNodeEventArgs)
        Public Event AfterCollapse(sender As Object, e As AdvTreeNodeEventArgs)

        Private Const Indent As Integer = 18
        Private Const Gap As Integer = 6
        Private ReadOnly _Nodes As NodeCollection
        Private ReadOnly _Rows As New List(Of Node)                 ' visible rows (tree view)
        Private ReadOnly _Tiles As New List(Of KeyValuePair(Of Node, Rectangle)) ' headers and tiles (tile view)
        Private _UpdateDepth As Integer
        Private _Initializing As Boolean                           ' no events between BeginInit and EndInit
        Private _LayoutDirty As Boolean                            ' rows/tiles are recomputed when next needed
        Private ReadOnly _HookedStyles As New HashSet(Of ElementStyle) ' styles whose changes repaint the tree
        Private _SelectedNode As Node
        Private _View As eView = eView.Tree
        Private _TileSize As New Size(200, 48)
        Private _DataSource As Object
        Private _BoundList As IBindingList
        Private _DisplayMembers As String = ""
        Private _GroupingMembers As String = ""

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            _Nodes = New NodeCollection(Nothing, Me)
            AutoScroll = True
            BackColor = Color.White
        End Sub

        ' Designer-set settings, stored only.
        Public ReadOnly Property Styles As New ElementStyleCollection
        ''' <summary>
        ''' BackgroundStyle is stored but never painted. The control always shows plain BackColor
        ''' with a dark gray one-pixel border, whereas the real AdvTree draws its background from
        ''' this style.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        ''' <summary>
        ''' NodeStyleSelected is ignored when painting. The selected node always gets a translucent
        ''' Highlight fill and outline in tree view, or a thicker Highlight border in tile view,
        ''' whereas the real AdvTree draws it with this style.
        ''' </summary>
        Public Property NodeStyleSelected As ElementStyle
        Public Property ExpandButtonType As eExpandButtonType = eExpandButtonType.Rectangle
        Public Property SelectionBoxStyle As eSelectionStyle = eSelectionStyle.HighlightCells
        ''' <summary>
        ''' SelectionBox and SelectionBoxStyle are never read, so the selection is drawn even when
        ''' SelectionBox is False. The real AdvTree hides the selection box in that case.
        ''' </summary>
        Public Property SelectionBox As Boolean = True
        Public Property AllowExternalDrop As Boolean
        Public Property AllowUserToResizeColumns As Boolean
        ''' <summary>
        ''' Setting DragDropEnabled here does nothing, and nodes cannot be dragged. In the real
        ''' AdvTree this property lets the user move nodes by drag and drop.
        ''' </summary>
        Public Property DragDropEnabled As Boolean
        Public Property DragDropNodeCopyEnabled As Boolean
        Public Property PathSeparator As String = "\"
        Public Property DisposeNodes As Boolean

        Public Property NodeStyle As ElementStyle
            Get
                Return _NodeStyle
            End Get
            Set(value As ElementStyle)
                _NodeStyle = value
                Invalidate()
            End Set
        End Property
        Private _NodeStyle As ElementStyle

        Public Property NodesConnector As NodeConnector
            Get
                Return _NodesConnector
            End Get
            Set(value As NodeConnector)
                _NodesConnector = value
                Invalidate()
            End Set
        End Property
        Private _NodesConnector As NodeConnector

        Public ReadOnly Property Nodes As NodeCollection
            Get
                Return _Nodes
            End Get
        End Property

        Public Property SelectedNode As Node
            Get
                Return _SelectedNode
            End Get
            Set(value As Node)
                ' Changing the selection raises no event in this stub, unlike the real AdvTree,
                ' which raises AfterNodeSelect.
                _SelectedNode = value
                If value IsNot Nothing Then EnsureVisible(value)
                Invalidate()
            End Set
        End Property

        Public Property View As eView
            Get
                Return _View
            End Get
            Set(value As eView)
                _View = value
                NodesChanged()
            End Set
        End Property

        Public Property TileSize As Size
            Get
                Return _TileSize
            End Get
            Set(value As Size)
                _TileSize = value
                NodesChanged()
            End Set
        End Property

        ' Comma-separated field names shown by each data-bound node (one line each on a tile).
        Public Property DisplayMembers As String
            Get
                Return _DisplayMembers
            End Get
            Set(value As String)
                _DisplayMembers = If(value, "")
                If _DataSource IsNot Nothing Then Rebind()
            End Set
        End Property

        ' Field whose values group the data-bound nodes under one header node each.
        Public Property GroupingMembers As String
            Get
                Return _GroupingMembers
            End Get
            Set(value As String)
                _GroupingMembers = If(value, "")
                If _DataSource IsNot Nothing Then Rebind()
            End Set
        End Property

        ' A DataTable, DataView or list; setting it (even to the same object) rebuilds the nodes.
        Public Property DataSource As Object
            Get
                Return _DataSource
            End Get
            Set(value As Object)
                If _BoundList IsNot Nothing Then RemoveHandler _BoundList.ListChanged, AddressOf BoundListChanged
                _DataSource = value
                _BoundList = Nothing
                If value IsNot Nothing Then _BoundList = TryCast(ListBindingHelper.GetList(value), IBindingList)
                If _BoundList IsNot Nothing Then AddHandler _BoundList.ListChanged, AddressOf BoundListChanged
                Rebind()
            End Set
        End Property

        Public Function FindNodeByName(name As String) As Node
            Dim found = _Nodes.Find(name, True)
            Return If(found.Length > 0, found(0), Nothing)
        End Function

        Public Sub BeginUpdate()
            _UpdateDepth += 1
        End Sub

        Public Sub EndUpdate()
            If _UpdateDepth > 0 Then _UpdateDepth -= 1
            If _UpdateDepth = 0 Then NodesChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _Initializing = True
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _Initializing = False
            EndUpdate()
        End Sub

#Region "Node notifications"

        Friend Sub NodesChanged()
            _LayoutDirty = True
            If _UpdateDepth = 0 Then Invalidate()
        End Sub

        Friend Sub OnNodeChecked(n As Node, action As eTreeAction)
            Invalidate()
            If _Initializing Then Return
            RaiseEvent AfterCheck(Me, New AdvTreeCellEventArgs(action, n.Cell))
        End Sub

        Friend Sub OnNodeExpanded(n As Node, action As eTreeAction)
            NodesChanged()
            If _Initializing Then Return
            If n.Expanded Then
                RaiseEvent AfterExpand(Me, New AdvTreeNodeEventArgs(action, n))
            Else
                RaiseEvent AfterCollapse(Me, New AdvTreeNodeEventArgs(action, n))
            End If
        End Sub

#End Region

#Region "Data binding"

        Private Sub BoundListChanged(sender As Object, e As ListChangedEventArgs)
            Rebind()
        End Sub

        Private Shared Function FieldText(item As Object, field As String) As String
            Dim p = TypeDescriptor.GetProperties(item).Find(field, True)
            Dim v = If(p Is Nothing, Nothing, p.GetValue(item))
            Return If(v Is Nothing OrElse IsDBNull(v), "", v.ToString())
        End Function

        Private Sub Rebind()
            BeginUpdate()
            _Nodes.Clear()
            Dim list As IList = If(_DataSource Is Nothing, Nothing, ListBindingHelper.GetList(_DataSource))
            If list IsNot Nothing Then
                Dim fields = _DisplayMembers.Split(","c).Select(Function(f) f.Trim()).Where(Function(f) f <> "").ToArray()
                Dim groupField = _GroupingMembers.Trim()
                Dim groups As New Dictionary(Of String, Node)
                For Each item In list
                    Dim lines = If(fields.Length = 0, {item.ToString()}, fields.Select(Function(f) FieldText(item, f)).ToArray())
                    Dim n As New Node With {.Text = String.Join("  ", lines), .Tag = item}
                    n.TileLines = lines
                    If groupField = "" Then
                        _Nodes.Add(n)
                    Else
                        Dim key = FieldText(item, groupField)
                        Dim g As Node = Nothing
                        If Not groups.TryGetValue(key, g) Then
                            g = New Node With {.Text = key, .Name = key}
                            g._Expanded = True
                            groups.Add(key, g)
                            _Nodes.Add(g)
                        End If
                        g.Nodes.Add(n)
                    End If
                Next
            End If
            EndUpdate()
        End Sub

#End Region

#Region "Layout"

        Private ReadOnly Property RowHeight As Integer
            Get
                Return Math.Max(18, Font.Height + 4)
            End Get
        End Property

        Private Function NodeFont(n As Node) As Font
            Dim st = If(n.Style, _NodeStyle)
            Return If(st?.Font, Font)
        End Function

        Private Shared Function ButtonRect(n As Node, top As Integer, rh As Integer) As Rectangle
            Return New Rectangle(4 + n.Level * Indent, top + (rh - 11) \ 2, 11, 11)
        End Function

        Private Shared Function CheckRect(n As Node, top As Integer, rh As Integer) As Rectangle
            Return New Rectangle(4 + n.Level * Indent + Indent, top + (rh - 13) \ 2, 13, 13)
        End Function

        Private Shared Function TextLeft(n As Node) As Integer
            Return 4 + n.Level * Indent + Indent + If(n.CheckBoxVisible, 17, 0)
        End Function

        Private Sub EnsureLayout()
            If Not _LayoutDirty OrElse _UpdateDepth > 0 Then Return
            _LayoutDirty = False
            If _SelectedNode IsNot Nothing AndAlso _SelectedNode.TreeControl IsNot Me Then _SelectedNode = Nothing
            _Rows.Clear()
            _Tiles.Clear()
            AutoScrollMinSize = If(_View = eView.Tile, LayoutTiles(), LayoutRows())
        End Sub

        Private Function LayoutRows() As Size
            AddRows(_Nodes)
            Dim width = 0
            For Each n In _Rows
                width = Math.Max(width, TextLeft(n) + TextRenderer.MeasureText(n.Text, NodeFont(n)).Width + 6)
            Next
            Return New Size(width, _Rows.Count * RowHeight)
        End Function

        Private Sub AddRows(nodes As NodeCollection)
            For Each n In nodes
                _Rows.Add(n)
                If n.Expanded Then AddRows(n.Nodes)
            Next
        End Sub

        ' Root nodes with children are group headers (full width) followed by their children's tiles;
        ' childless root nodes are tiles themselves.
        Private Function LayoutTiles() As Size
            Dim x = Gap, y = Gap
            Dim headerHeight = RowHeight + 4
            For Each n In _Nodes
                If n.Nodes.Count > 0 Then
                    If x > Gap Then x = Gap : y += _TileSize.Height + Gap
                    _Tiles.Add(New KeyValuePair(Of Node, Rectangle)(n, New Rectangle(Gap, y, Math.Max(_TileSize.Width, ClientSize.Width - 2 * Gap), headerHeight)))
                    y += headerHeight + Gap
                    If n.Expanded Then
                        For Each c In n.Nodes
                            PlaceTile(c, x, y)
                        Next
                    End If
                    If x > Gap Then x = Gap : y += _TileSize.Height + Gap
                Else
                    PlaceTile(n, x, y)
                End If
            Next
            If x > Gap Then y += _TileSize.Height + Gap
            Return New Size(0, y)
        End Function

        Private Sub PlaceTile(n As Node, ByRef x As Integer, ByRef y As Integer)
            If x > Gap AndAlso x + _TileSize.Width > ClientSize.Width - Gap Then x = Gap : y += _TileSize.Height + Gap
            _Tiles.Add(New KeyValuePair(Of Node, Rectangle)(n, New Rectangle(New Point(x, y), _TileSize)))
            x += _TileSize.Width + Gap
        End Sub

        Private Function NodeBounds(n As Node) As Rectangle
            EnsureLayout()
            If _View = eView.Tile Then
                For Each kv In _Tiles
                    If kv.Key Is n Then Return kv.Value
                Next
                Return Rectangle.Empty
            End If
            Dim i = _Rows.IndexOf(n)
            Return If(i < 0, Rectangle.Empty, New Rectangle(0, i * RowHeight, ClientSize.Width, RowHeight))
        End Function

        Private Sub EnsureVisible(n As Node)
            Dim r = NodeBounds(n)
            If r.IsEmpty Then Return
            Dim top = -AutoScrollPosition.Y
            If r.Top < top Then
                AutoScrollPosition = New Point(-AutoScrollPosition.X, r.Top)
            ElseIf r.Bottom > top + ClientSize.Height Then
                AutoScrollPosition = New Point(-AutoScrollPosition.X, r.Bottom - ClientSize.Height)
            End If
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            If _View = eView.Tile Then NodesChanged()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            NodesChanged()
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
        End Sub

#End Region

#Region "Painting"

        ' The style a node is drawn with; once seen, a change of that style repaints the tree.
        Private Function StyleOf(n As Node) As ElementStyle
            Dim st = If(n.Style, _NodeStyle)
            If st IsNot Nothing AndAlso _HookedStyles.Add(st) Then AddHandler st.StyleChanged, Sub() NodesChanged()
            Return st
        End Function

        Private Function TextBrushColor(st As ElementStyle) As Color
            If Not Enabled Then Return SystemColors.GrayText
            Return If(st IsNot Nothing AndAlso Not st.TextColor.IsEmpty, st.TextColor, ForeColor)
        End Function

        Private Shared Sub FillStyle(g As Graphics, st As ElementStyle, r As Rectangle)
            If st Is Nothing OrElse st.BackColor.IsEmpty OrElse r.Width <= 0 OrElse r.Height <= 0 Then Return
            If st.BackColor2.IsEmpty OrElse st.BackColor2 = st.BackColor Then
                Using b As New SolidBrush(st.BackColor)
                    g.FillRectangle(b, r)
                End Using
            Else
                Using b As New LinearGradientBrush(r, st.BackColor, st.BackColor2, CSng(st.BackColorGradientAngle))
                    g.FillRectangle(b, r)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            EnsureLayout()
            Dim g = e.Graphics
            Dim clip = e.ClipRectangle
            clip.Offset(-AutoScrollPosition.X, -AutoScrollPosition.Y)
            g.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
            If _View = eView.Tile Then PaintTiles(g, clip) Else PaintRows(g, clip)
            g.ResetTransform()
            g.DrawRectangle(Pens.DarkGray, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
        End Sub

        Private Sub PaintRows(g As Graphics, clip As Rectangle)
            If _Rows.Count = 0 Then Return
            Dim rh = RowHeight
            Dim width = Math.Max(ClientSize.Width, AutoScrollMinSize.Width)
            Dim first = Math.Max(0, clip.Top \ rh)
            Dim last = Math.Min(_Rows.Count - 1, clip.Bottom \ rh)
            ' Backgrounds and selection.
            For i = first To last
                Dim n = _Rows(i)
                Dim fnt = NodeFont(n)
                Dim textRect As New Rectangle(TextLeft(n) - 2, i * rh + 1, TextRenderer.MeasureText(n.Text, fnt).Width + 4, rh - 2)
                FillStyle(g, StyleOf(n), If(n.FullRowBackground, New Rectangle(0, i * rh, width, rh), textRect))
                If n Is _SelectedNode Then
                    Using b As New SolidBrush(Color.FromArgb(70, SystemColors.Highlight))
                        g.FillRectangle(b, textRect)
                    End Using
                    Using p As New Pen(SystemColors.Highlight)
                        g.DrawRectangle(p, textRect)
                    End Using
                End If
            Next
            ' Connector lines from each expanded node down to its last visible child.
            Using p As New Pen(If(_NodesConnector?.LineColor, Color.Gray)) With {.DashStyle = DashStyle.Dot}
                For i = 0 To _Rows.Count - 1
                    If i > last Then Exit For
                    Dim n = _Rows(i)
                    If Not n.Expanded OrElse n.Nodes.Count = 0 Then Continue For
                    Dim lastChild = _Rows.IndexOf(n.Nodes(n.Nodes.Count - 1), i)
                    If lastChild < first Then Continue For
                    Dim cx = 4 + n.Level * Indent + 5
                    g.DrawLine(p, cx, i * rh + rh \ 2 + 6, cx, lastChild * rh + rh \ 2)
                    For Each c In n.Nodes
                        Dim ci = _Rows.IndexOf(c, i)
                        g.DrawLine(p, cx, ci * rh + rh \ 2, cx + Indent - 4 + If(c.Nodes.Count > 0, 0, 8), ci * rh + rh \ 2)
                    Next
                Next
            End Using
            ' Buttons, check boxes and text.
            For i = first To last
                Dim n = _Rows(i)
                Dim top = i * rh
                Dim fnt = NodeFont(n)
                If n.Nodes.Count > 0 Then NodePainter.DrawExpandButton(g, ButtonRect(n, top, rh), n.Expanded, ExpandButtonType = eExpandButtonType.Ellipse)
                If n.CheckBoxVisible Then NodePainter.DrawCheckBox(g, CheckRect(n, top, rh), n.Checked, Enabled)
                Using b As New SolidBrush(TextBrushColor(StyleOf(n)))
                    g.DrawString(n.Text, fnt, b, TextLeft(n), top + (rh - fnt.Height) \ 2)
                End Using
            Next
        End Sub

        Private Sub PaintTiles(g As Graphics, clip As Rectangle)
            Using fmt As New StringFormat(StringFormatFlags.NoWrap) With {.Trimming = StringTrimming.EllipsisCharacter},
                  bold As New Font(Font, FontStyle.Bold)
                For Each kv In _Tiles
                    Dim n = kv.Key, r = kv.Value
                    If Not r.IntersectsWith(clip) Then Continue For
                    Dim st = StyleOf(n)
                    If n.Nodes.Count > 0 Then
                        ' Group header: +/- button, bold text, a line underneath.
                        FillStyle(g, st, r)
                        NodePainter.DrawExpandButton(g, New Rectangle(r.X + 2, r.Y + (r.Height - 11) \ 2, 11, 11), n.Expanded, ExpandButtonType = eExpandButtonType.Ellipse)
                        Using b As New SolidBrush(TextBrushColor(st))
                            g.DrawString(n.Text, bold, b, New RectangleF(r.X + 18, r.Y + (r.Height - bold.Height) \ 2, r.Width - 18, bold.Height + 2), fmt)
                        End Using
                        g.DrawLine(Pens.Silver, r.Left, r.Bottom - 1, r.Right, r.Bottom - 1)
                        Continue For
                    End If
                    If st Is Nothing OrElse st.BackColor.IsEmpty Then
                        Using b As New SolidBrush(Color.FromArgb(236, 240, 246))
                            g.FillRectangle(b, r)
                        End Using
                    Else
                        FillStyle(g, st, r)
                    End If
                    Using p As New Pen(If(n Is _SelectedNode, SystemColors.Highlight, Color.Silver), If(n Is _SelectedNode, 2, 1))
                        g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
                    End Using
                    Dim lines = If(n.TileLines, {n.Text})
                    Dim y = r.Y + 2
                    Using b As New SolidBrush(TextBrushColor(st))
                        For li = 0 To lines.Length - 1
                            Dim f = If(li = 0, bold, Font)
                            If y + f.Height > r.Bottom Then Exit For
                            g.DrawString(lines(li), f, b, New RectangleF(r.X + 4, y, r.Width - 8, f.Height + 1), fmt)
                            y += f.Height
                        Next
                    End Using
                Next
            End Using
        End Sub

#End Region

#Region "Mouse and keyboard"

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If Not Focused Then Focus()
            EnsureLayout()
            Dim p As New Point(e.X - AutoScrollPosition.X, e.Y - AutoScrollPosition.Y)
            If _View = eView.Tile Then
                For Each kv In _Tiles
                    If Not kv.Value.Contains(p) Then Continue For
                    SelectedNode = kv.Key
                    If e.Button = MouseButtons.Left AndAlso e.Clicks = 1 AndAlso kv.Key.Nodes.Count > 0 Then kv.Key.SetExpanded(Not kv.Key.Expanded, eTreeAction.Mouse)
                    Exit For
                Next
            Else
                Dim rh = RowHeight
                Dim i = If(p.Y < 0, -1, p.Y \ rh)
                If i >= 0 AndAlso i < _Rows.Count Then
                    Dim n = _Rows(i)
                    SelectedNode = n
                    If e.Button = MouseButtons.Left Then
                        Dim btn = ButtonRect(n, i * rh, rh), chk = CheckRect(n, i * rh, rh)
                        btn.Inflate(3, 3)
                        chk.Inflate(2, 2)
                        If e.Clicks > 1 Then
                            ' Double click on the text toggles expansion.
                            If n.Nodes.Count > 0 AndAlso p.X >= TextLeft(n) - 2 Then n.SetExpanded(Not n.Expanded, eTreeAction.Mouse)
                        ElseIf n.Nodes.Count > 0 AndAlso btn.Contains(p) Then
                            n.SetExpanded(Not n.Expanded, eTreeAction.Mouse)
                        ElseIf n.CheckBoxVisible AndAlso chk.Contains(p) Then
                            n.SetChecked(Not n.Checked, eTreeAction.Mouse)
                        End If
                    End If
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Space
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            EnsureLayout()
            Dim items = If(_View = eView.Tile, _Tiles.Select(Function(kv) kv.Key).ToList(), _Rows)
            If items.Count = 0 Then Return
            Dim i = If(_SelectedNode Is Nothing, -1, items.IndexOf(_SelectedNode))
            Dim sel = _SelectedNode
            Select Case e.KeyCode
                Case Keys.Down
                    SelectedNode = items(Math.Min(items.Count - 1, i + 1))
                Case Keys.Up
                    SelectedNode = items(Math.Max(0, i - 1))
                Case Keys.Right
                    If sel IsNot Nothing AndAlso sel.Nodes.Count > 0 Then sel.SetExpanded(True, eTreeAction.Keyboard)
                Case Keys.Left
                    If sel IsNot Nothing Then sel.SetExpanded(False, eTreeAction.Keyboard)
                Case Keys.Space
                    If sel IsNot Nothing AndAlso sel.CheckBoxVisible Then sel.SetChecked(Not sel.Checked, eTreeAction.Keyboard)
                Case Else
                    Return
            End Select
            e.Handled = True
        End Sub

#End Region

    End Class

End Namespace
