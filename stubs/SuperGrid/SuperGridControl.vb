' Stand-in for DevComponents SuperGrid (commercial, not to be had here): the grid control. It paints
' PrimaryGrid itself (nested group-header band, column headers with sort marks, rows), scrolls,
' lets the user resize columns by dragging a header edge, and on header clicks raises its events
' and then sorts or selects as the panel's ColumnHeaderClickBehavior says.
Imports DevComponents.DotNetBar.SuperGrid.Style

Namespace DevComponents.DotNetBar.SuperGrid

    Public Class SuperGridControl
        Inherits Control

        Public Event ColumnHeaderClick As EventHandler(Of GridColumnHeaderClickEventArgs)
        Public Event ColumnGroupHeaderClick As EventHandler(Of GridColumnGroupHeaderClickEventArgs)
        Public Event ColumnGroupHeaderResized As EventHandler(Of GridColumnGroupHeaderResizedEventArgs)
        ' Header texts carry no markup here, so the two link events are never raised.
        Public Event ColumnGroupHeaderMarkupLinkClick As EventHandler(Of GridColumnGroupHeaderMarkupLinkClickEventArgs)
        Public Event ColumnHeaderMarkupLinkClick As EventHandler(Of GridColumnHeaderMarkupLinkClickEventArgs)
        Public Event DataBindingComplete As EventHandler(Of GridDataBindingCompleteEventArgs)

        Public ReadOnly Property PrimaryGrid As GridPanel
        Public ReadOnly Property FilterExprColors As New GridFilterExprColors

        Private ReadOnly _hsb As New HScrollBar
        Private ReadOnly _vsb As New VScrollBar
        Private _bindPending, _layoutPosted As Boolean
        Private _layoutDirty As Boolean = True

        ' Layout (content pixels): visible columns, flattened group headers, heights.
        Private ReadOnly _visCols As New List(Of GridColumn)
        Private ReadOnly _headers As New List(Of ColumnGroupHeader)
        Private _bandH, _colHdrH, _headerH, _rowH, _totalW, _viewW, _viewH As Integer

        ' Mouse state.
        Private _hover As Object
        Private _down As Object
        Private _resizeCol, _resizeHit As GridColumn
        Private _resizeX0, _resizeW0 As Integer
        Private _anchor As GridColumn

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            PrimaryGrid = New GridPanel(Me)
            BackColor = Color.White
            _hsb.Visible = False
            _vsb.Visible = False
            _hsb.SmallChange = 20
            AddHandler _hsb.ValueChanged, Sub() Invalidate()
            AddHandler _vsb.ValueChanged, Sub() Invalidate()
            Controls.Add(_hsb)
            Controls.Add(_vsb)
        End Sub

#Region "Binding and change notification"

        ' DataSource and DataMember may be set from any thread; the binding runs once on the UI thread.
        Friend Sub ScheduleBind()
            If _bindPending Then Return
            _bindPending = True
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf DoBind))
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If _bindPending Then BeginInvoke(New MethodInvoker(AddressOf DoBind))
        End Sub

        Private Sub DoBind()
            If Not _bindPending Then Return
            _bindPending = False
            _hover = Nothing
            _down = Nothing
            _anchor = Nothing
            _vsb.Value = 0
            _hsb.Value = 0
            If PrimaryGrid.Bind() Then RaiseEvent DataBindingComplete(Me, New GridDataBindingCompleteEventArgs(PrimaryGrid))
            LayoutChanged()
        End Sub

        Friend Sub LayoutChanged()
            If InvokeRequired Then
                If IsHandleCreated AndAlso Not _layoutPosted Then
                    _layoutPosted = True
                    BeginInvoke(New MethodInvoker(AddressOf LayoutChanged))
                End If
                Return
            End If
            _layoutPosted = False
            _layoutDirty = True
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            _layoutDirty = True
            Invalidate()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            LayoutChanged()
        End Sub

#End Region

#Region "Layout"

        Private ReadOnly Property RowCount As Integer
            Get
                Return If(PrimaryGrid.View Is Nothing, 0, PrimaryGrid.View.Count)
            End Get
        End Property

        Private Sub EnsureLayout()
            If Not _layoutDirty Then Return
            _layoutDirty = False
            Dim p As GridPanel = PrimaryGrid

            _visCols.Clear()
            Dim x As Integer = 0, pos As Integer = 0
            For Each c As GridColumn In p.Columns.InDisplayOrder
                c.Pos = pos
                pos += 1
                If c.Visible Then
                    c.X = x
                    x += c.Width
                    _visCols.Add(c)
                End If
            Next
            _totalW = x

            ' Group header levels: each level as tall as its tallest header.
            _headers.Clear()
            Dim levelH As New List(Of Integer)
            CollectHeaders(p.ColumnHeader.GroupHeaders, 0, levelH)
            Dim tops As New List(Of Integer) From {0}
            For Each h As Integer In levelH
                tops.Add(tops(tops.Count - 1) + h)
            Next
            _bandH = tops(tops.Count - 1)
            _colHdrH = Font.Height * 2 + 8
            _headerH = _bandH + _colHdrH

            For Each c As GridColumn In _visCols
                c.HeaderTop = 0
            Next
            For Each h As ColumnGroupHeader In _headers
                Dim s As Integer = h.StartDisplayIndex, e As Integer = h.EndDisplayIndex
                Dim bottom As Integer
                If h.GroupHeaders.Count > 0 Then
                    bottom = tops(h.Level + 1)
                ElseIf h.ShowColumnHeaders = Tbool.False Then
                    bottom = _headerH
                Else
                    bottom = _bandH
                End If
                Dim x1 As Integer = -1, x2 As Integer = -1
                For Each c As GridColumn In _visCols
                    If s <= c.Pos AndAlso c.Pos <= e Then
                        If x1 < 0 Then x1 = c.X
                        x2 = c.X + c.Width
                        c.HeaderTop = Math.Max(c.HeaderTop, bottom)
                    End If
                Next
                h.Bounds = If(x1 < 0, Rectangle.Empty, New Rectangle(x1, tops(h.Level), x2 - x1, bottom - tops(h.Level)))
            Next

            _rowH = Math.Max(p.MinRowHeight, If(p.DefaultRowHeight > 0, p.DefaultRowHeight, Font.Height + 8))

            ' Scroll bars: decide visibility twice, since one may force the other.
            Dim cw As Integer = ClientSize.Width, ch As Integer = ClientSize.Height
            Dim needH As Boolean = False, needV As Boolean = False
            For pass As Integer = 1 To 2
                _viewW = cw - If(needV, _vsb.Width, 0)
                _viewH = ch - If(needH, _hsb.Height, 0)
                needH = _totalW > _viewW
                needV = RowCount > VisibleRows()
            Next
            _viewW = cw - If(needV, _vsb.Width, 0)
            _viewH = ch - If(needH, _hsb.Height, 0)

            _hsb.Bounds = New Rectangle(0, ch - _hsb.Height, Math.Max(0, _viewW), _hsb.Height)
            _hsb.Maximum = Math.Max(0, _totalW - 1)
            _hsb.LargeChange = Math.Max(1, _viewW)
            _hsb.Value = If(needH, Math.Min(_hsb.Value, Math.Max(0, _totalW - _viewW)), 0)
            _hsb.Visible = needH

            _vsb.Bounds = New Rectangle(cw - _vsb.Width, 0, _vsb.Width, Math.Max(0, _viewH))
            _vsb.Maximum = Math.Max(0, RowCount - 1)
            _vsb.LargeChange = Math.Max(1, VisibleRows())
            _vsb.Value = If(needV, Math.Min(_vsb.Value, Math.Max(0, RowCount - VisibleRows())), 0)
            _vsb.Visible = needV
        End Sub

        Private Function VisibleRows() As Integer
            Return Math.Max(1, (_viewH - _headerH) \ Math.Max(1, _rowH))
        End Function

        Private Sub CollectHeaders(list As ColumnGroupHeaderCollection, level As Integer, levelH As List(Of Integer))
            For Each h As ColumnGroupHeader In list
                h.Level = level
                _headers.Add(h)
                If levelH.Count <= level Then levelH.Add(0)
                levelH(level) = Math.Max(levelH(level), Math.Max(h.MinRowHeight, Font.Height + 8))
                CollectHeaders(h.GroupHeaders, level + 1, levelH)
            Next
        End Sub

        ' Column header, group header or row at a client point; Nothing elsewhere.
        Public Function GetElementAt(x As Integer, y As Integer) As Object
            EnsureLayout()
            If x < 0 OrElse y < 0 OrElse x >= _viewW OrElse y >= _viewH Then Return Nothing
            Dim cx As Integer = x + _hsb.Value
            If y < _headerH Then
                For Each c As GridColumn In _visCols
                    If cx >= c.X AndAlso cx < c.X + c.Width AndAlso y >= c.HeaderTop Then Return c
                Next
                For i As Integer = _headers.Count - 1 To 0 Step -1
                    If _headers(i).Bounds.Contains(cx, y) Then Return _headers(i)
                Next
                Return Nothing
            End If
            Dim r As Integer = _vsb.Value + (y - _headerH) \ _rowH
            If r >= RowCount OrElse cx >= _totalW Then Return Nothing
            Return New GridRow(PrimaryGrid.View(r))
        End Function

        ' The column whose right header edge is under the point (for resizing), or Nothing.
        Private Function EdgeAt(x As Integer, y As Integer) As GridColumn
            If y >= _headerH OrElse x >= _viewW Then Return Nothing
            Dim cx As Integer = x + _hsb.Value
            For Each c As GridColumn In _visCols
                If y >= c.HeaderTop AndAlso Math.Abs(cx - (c.X + c.Width)) <= 3 Then Return c
            Next
            Return Nothing
        End Function

#End Region

#Region "Painting"

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            EnsureLayout()
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim ox As Integer = _hsb.Value
            Dim p As GridPanel = PrimaryGrid
            Using gridPen As New Pen(Color.FromArgb(214, 218, 226)), textBrush As New SolidBrush(ForeColor),
                  selBrush As New SolidBrush(Color.FromArgb(70, SystemColors.Highlight)),
                  altBrush As New SolidBrush(Color.FromArgb(242, 245, 250)), sf As New StringFormat(StringFormatFlags.NoWrap)
                sf.Trimming = StringTrimming.EllipsisCharacter

                ' Rows.
                g.SetClip(New Rectangle(0, _headerH, _viewW, Math.Max(0, _viewH - _headerH)))
                For r As Integer = _vsb.Value To RowCount - 1
                    Dim y As Integer = _headerH + (r - _vsb.Value) * _rowH
                    If y >= _viewH Then Exit For
                    Dim row As DataRowView = p.View(r)
                    For Each c As GridColumn In _visCols
                        Dim rc As New Rectangle(c.X - ox, y, c.Width, _rowH)
                        If rc.Right < 0 Then Continue For
                        If rc.X > _viewW Then Exit For
                        If c.CellStyles.Default.HasBackground Then
                            c.CellStyles.Default.Background.Fill(g, rc)
                        ElseIf p.UseAlternateRowStyle AndAlso r Mod 2 = 1 Then
                            g.FillRectangle(altBrush, rc)
                        End If
                        If c.IsSelected Then g.FillRectangle(selBrush, rc)
                        g.DrawLine(gridPen, rc.Right - 1, rc.Y, rc.Right - 1, rc.Bottom - 1)
                        g.DrawLine(gridPen, rc.X, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                        Dim v As Object = If(c.ColumnIndex < row.Row.Table.Columns.Count, row(c.ColumnIndex), Nothing)
                        SetAlignment(sf, c.CellStyles.Default.Alignment, IsNumber(v))
                        g.DrawString(FormatValue(v, c), Font, textBrush, RectangleF.op_Implicit(Rectangle.Inflate(rc, -2, 0)), sf)
                    Next
                Next

                ' Column headers, then the group-header band.
                g.SetClip(New Rectangle(0, 0, _viewW, _headerH))
                sf.FormatFlags = 0
                For Each c As GridColumn In _visCols
                    Dim rc As New Rectangle(c.X - ox, c.HeaderTop, c.Width, _headerH - c.HeaderTop)
                    If rc.Right < 0 OrElse rc.Height <= 0 Then Continue For
                    If rc.X > _viewW Then Exit For
                    Dim textRect As Rectangle = Rectangle.Inflate(rc, -3, -2)
                    If c.SortDirection <> SortDirection.None Then textRect.Width -= 10
                    PaintHeader(g, rc, c.HeaderStyles, c Is _hover, c.IsSelected, c.HeaderText, textRect, sf, gridPen, selBrush)
                    If c.SortDirection <> SortDirection.None Then DrawSortMark(g, rc, c.SortDirection)
                Next
                For Each h As ColumnGroupHeader In _headers
                    If h.Bounds.IsEmpty Then Continue For
                    Dim rc As Rectangle = h.Bounds
                    rc.Offset(-ox, 0)
                    If rc.Right < 0 OrElse rc.X > _viewW Then Continue For
                    ' The caption is centred on the part of a wide header that is in view.
                    Dim textRect As Rectangle = Rectangle.Intersect(Rectangle.Inflate(rc, -3, -2), New Rectangle(0, 0, _viewW, _headerH))
                    PaintHeader(g, rc, h.HeaderStyles, h Is _hover, h.IsSelected, h.HeaderText, textRect, sf, gridPen, selBrush)
                Next
                g.ResetClip()
                If _hsb.Visible AndAlso _vsb.Visible Then
                    g.FillRectangle(SystemBrushes.Control, _viewW, _viewH, ClientSize.Width - _viewW, ClientSize.Height - _viewH)
                End If
            End Using
        End Sub

        Private Sub PaintHeader(g As Graphics, rc As Rectangle, styles As GridVisualStyles, hot As Boolean, selected As Boolean,
                                text As String, textRect As Rectangle, sf As StringFormat, gridPen As Pen, selBrush As Brush)
            If hot AndAlso styles.MouseOver.HasBackground Then
                styles.MouseOver.Background.Fill(g, rc)
            ElseIf styles.Default.HasBackground Then
                styles.Default.Background.Fill(g, rc)
            Else
                Dim top As Color = If(hot, Color.FromArgb(255, 244, 204), Color.FromArgb(250, 251, 253))
                Dim bottom As Color = If(hot, Color.FromArgb(255, 214, 120), Color.FromArgb(221, 227, 236))
                Dim bg As New Background(top, bottom)
                bg.Fill(g, rc)
            End If
            If selected Then g.FillRectangle(selBrush, rc)
            g.DrawRectangle(Pens.Gray, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
            If styles.Default.Image IsNot Nothing Then
                g.DrawImage(styles.Default.Image, rc.X + 2, rc.Y + (rc.Height - styles.Default.Image.Height) \ 2)
                textRect.X += styles.Default.Image.Width + 2
                textRect.Width -= styles.Default.Image.Width + 2
            End If
            If textRect.Width <= 0 OrElse textRect.Height <= 0 Then Return
            SetAlignment(sf, Alignment.MiddleCenter, False)
            Using b As New SolidBrush(ForeColor)
                g.DrawString(text, Font, b, RectangleF.op_Implicit(textRect), sf)
            End Using
        End Sub

        Private Shared Sub DrawSortMark(g As Graphics, rc As Rectangle, dir As SortDirection)
            Dim cx As Integer = rc.Right - 9, cy As Integer = rc.Y + rc.Height \ 2
            Dim pts As Point() = If(dir = SortDirection.Ascending,
                New Point() {New Point(cx - 4, cy + 2), New Point(cx + 4, cy + 2), New Point(cx, cy - 3)},
                New Point() {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 3)})
            g.FillPolygon(Brushes.DimGray, pts)
        End Sub

        Private Shared Sub SetAlignment(sf As StringFormat, a As Alignment, numeric As Boolean)
            If a = Alignment.NotSet Then a = If(numeric, Alignment.MiddleRight, Alignment.MiddleLeft)
            Dim n As Integer = a - Alignment.TopLeft
            Dim h() As StringAlignment = {StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}
            sf.Alignment = h(n Mod 3)
            sf.LineAlignment = h(n \ 3)
        End Sub

        Private Shared Function IsNumber(v As Object) As Boolean
            Return TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Integer OrElse TypeOf v Is Long
        End Function

        Private Shared Function FormatValue(v As Object, c As GridColumn) As String
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            If c.CellFormat <> "" AndAlso TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(c.CellFormat, Nothing)
            Return v.ToString()
        End Function

#End Region

#Region "Mouse"

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            EnsureLayout()
            If _resizeCol IsNot Nothing Then
                _resizeCol.Width = _resizeW0 + e.X - _resizeX0
                Return
            End If
            _resizeHit = EdgeAt(e.X, e.Y)
            If _resizeHit IsNot Nothing Then
                If Cursor IsNot Cursors.SizeWE Then Cursor = Cursors.SizeWE
            ElseIf Cursor Is Cursors.SizeWE Then
                Cursor = Cursors.Default
            End If
            Dim hit As Object = GetElementAt(e.X, e.Y)
            If TypeOf hit Is GridRow Then hit = Nothing
            If hit IsNot _hover Then
                _hover = hit
                Invalidate(New Rectangle(0, 0, Width, _headerH))
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            If _hover IsNot Nothing Then
                _hover = Nothing
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            EnsureLayout()
            _resizeHit = EdgeAt(e.X, e.Y)
            If e.Button = MouseButtons.Left AndAlso _resizeHit IsNot Nothing Then
                _resizeCol = _resizeHit
                _resizeX0 = e.X
                _resizeW0 = _resizeCol.Width
                _down = Nothing
                Return
            End If
            _down = GetElementAt(e.X, e.Y)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If _resizeCol IsNot Nothing Then
                Dim di As Integer = PrimaryGrid.Columns.GetDisplayIndex(_resizeCol)
                _resizeCol = Nothing
                For Each h As ColumnGroupHeader In _headers
                    If h.StartDisplayIndex <= di AndAlso di <= h.EndDisplayIndex Then
                        ' The args are built empty here, and the event fires once for each group
                        ' header that spans the resized column, only when the drag ends. In
                        ' SuperGrid the resize args carry the panel and the group header.
                        RaiseEvent ColumnGroupHeaderResized(Me, New GridColumnGroupHeaderResizedEventArgs())
                    End If
                Next
                Return
            End If
            Dim hit As Object = GetElementAt(e.X, e.Y)
            If hit Is Nothing OrElse hit IsNot _down Then Return
            _down = Nothing
            If TypeOf hit Is GridColumn Then
                ColumnClicked(CType(hit, GridColumn), e)
            ElseIf TypeOf hit Is ColumnGroupHeader Then
                GroupHeaderClicked(CType(hit, ColumnGroupHeader), e)
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not _vsb.Visible Then Return
            Dim v As Integer = _vsb.Value - Math.Sign(e.Delta) * 3
            _vsb.Value = Math.Max(0, Math.Min(v, _vsb.Maximum - _vsb.LargeChange + 1))
        End Sub

        ' Left click: sort (None -> Ascending -> Descending -> Ascending) or select
        ' (Ctrl toggles, Shift extends from the last clicked column).
        Private Sub ColumnClicked(col As GridColumn, e As MouseEventArgs)
            Dim p As GridPanel = PrimaryGrid
            RaiseEvent ColumnHeaderClick(Me, New GridColumnHeaderClickEventArgs(col, e))
            If e.Button <> MouseButtons.Left OrElse col.Panel Is Nothing Then Return
            Select Case p.ColumnHeaderClickBehavior
                Case ColumnHeaderClickBehavior.SortAndReorder
                    col.SortDirection = If(col.SortDirection = SortDirection.Ascending, SortDirection.Descending, SortDirection.Ascending)
                Case ColumnHeaderClickBehavior.Select
                    If (ModifierKeys And Keys.Control) = Keys.Control Then
                        col.IsSelected = Not col.IsSelected
                    Else
                        Dim a As Integer = p.Columns.GetDisplayIndex(If((ModifierKeys And Keys.Shift) = Keys.Shift AndAlso _anchor IsNot Nothing, _anchor, col))
                        Dim b As Integer = p.Columns.GetDisplayIndex(col)
                        p.ClearAll()
                        For i As Integer = Math.Min(a, b) To Math.Max(a, b)
                            p.Columns.ColumnAtDisplayIndex(i).IsSelected = True
                        Next
                    End If
                    If (ModifierKeys And Keys.Shift) <> Keys.Shift Then _anchor = col
            End Select
        End Sub

        ' Left click in select mode selects the header and the visible columns it spans (Ctrl adds).
        Private Sub GroupHeaderClicked(h As ColumnGroupHeader, e As MouseEventArgs)
            Dim p As GridPanel = PrimaryGrid
            RaiseEvent ColumnGroupHeaderClick(Me, New GridColumnGroupHeaderClickEventArgs(p, h, e))
            If e.Button <> MouseButtons.Left OrElse p.ColumnGroupHeaderClickBehavior <> ColumnHeaderClickBehavior.Select Then Return
            Dim sel As Boolean = True
            If (ModifierKeys And Keys.Control) = Keys.Control Then
                sel = Not h.IsSelected
            Else
                p.ClearAll()
            End If
            h.IsSelected = sel
            For i As Integer = Math.Max(0, h.StartDisplayIndex) To h.EndDisplayIndex
                Dim c As GridColumn = p.Columns.ColumnAtDisplayIndex(i)
                If c IsNot Nothing Then c.IsSelected = sel
            Next
        End Sub

#End Region

    End Class

End Namespace
