' Stand-in for DevComponents SuperGrid (commercial, not to be had here): the grid model - the panel
' bound to a DataTable, its columns (display order, visibility, sort, selection, styles), the
' nested column group headers, rows and cells, selection ranges, enums and event args.
' SuperGridControl.vb paints it and handles the mouse.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid.Style

Namespace DevComponents.DotNetBar.SuperGrid

    Public Enum SortDirection
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    Public Enum ColumnHeaderClickBehavior
        None
        [Select]
        SortAndReorder
    End Enum

    Public Class GridPanel
        Friend Owner As SuperGridControl
        Private _dataSource As Object
        Private _dataMember As String = ""
        Friend View As DataView

        Public Property Name As String = ""
        Public Property MultiSelect As Boolean = True
        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property ColumnHeader As GridColumnHeader

        Friend Sub New(owner As SuperGridControl)
            Me.Owner = owner
            Columns = New GridColumnCollection(Me)
            ColumnHeader = New GridColumnHeader(Me)
        End Sub

        ' Setting the source (or a new member) rebinds once, on the UI thread, and raises DataBindingComplete.
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Owner.ScheduleBind()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return _dataMember
            End Get
            Set(value As String)
                If value = _dataMember Then Return
                _dataMember = value
                Owner.ScheduleBind()
            End Set
        End Property

        Public Property MinRowHeight As Integer
        Public Property DefaultRowHeight As Integer
        Public Property UseAlternateRowStyle As Boolean
        Public Property ColumnHeaderClickBehavior As ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.SortAndReorder
        Public Property ColumnGroupHeaderClickBehavior As ColumnHeaderClickBehavior = ColumnHeaderClickBehavior.Select

        ' Selected columns in display order (a copy, so callers may change them while looping).
        Public ReadOnly Property SelectedColumns As List(Of GridColumn)
            Get
                Return Columns.InDisplayOrder.Where(Function(c) c.IsSelected).ToList()
            End Get
        End Property

        ' The rows as shown (sorted).
        Public ReadOnly Property FlatRows As List(Of GridRow)
            Get
                Dim rows As New List(Of GridRow)
                If View IsNot Nothing Then
                    For i As Integer = 0 To View.Count - 1
                        rows.Add(New GridRow(View(i)))
                    Next
                End If
                Return rows
            End Get
        End Property

        ' Clears every selection (columns and group headers).
        Public Sub ClearAll()
            For Each c As GridColumn In Columns
                c.SelectedField = False
            Next
            ColumnHeader.GroupHeaders.ClearSelection()
            Changed()
        End Sub

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.LayoutChanged()
        End Sub

        ' Builds one column per DataColumn and a view over the table's rows.
        Friend Function Bind() As Boolean
            If View IsNot Nothing Then RemoveHandler View.ListChanged, AddressOf View_ListChanged
            View = Nothing
            Dim table As DataTable = Nothing
            If TypeOf _dataSource Is DataTable Then
                table = CType(_dataSource, DataTable)
            ElseIf TypeOf _dataSource Is DataView Then
                ' This stub uses a DataView source only for its Table. Bind then builds a new view
                ' over that table, so the given view's RowFilter and Sort no longer apply, whereas
                ' SuperGrid shows the rows of the DataView it is given.
                table = CType(_dataSource, DataView).Table
            ElseIf TypeOf _dataSource Is DataSet Then
                Dim ds As DataSet = CType(_dataSource, DataSet)
                If ds.Tables.Contains(_dataMember) Then
                    table = ds.Tables(_dataMember)
                ElseIf ds.Tables.Count > 0 Then
                    table = ds.Tables(0)
                End If
            End If
            Columns.Reset()
            If table Is Nothing Then
                Changed()
                Return False
            End If
            For Each dc As DataColumn In table.Columns
                Columns.Add(New GridColumn(dc.ColumnName) With {.DataPropertyName = dc.ColumnName})
            Next
            View = New DataView(table)
            AddHandler View.ListChanged, AddressOf View_ListChanged
            Changed()
            Return True
        End Function

        Private Sub View_ListChanged(sender As Object, e As ListChangedEventArgs)
            Changed()
        End Sub

        ' Only one column sorts at a time; the view follows it.
        Friend Sub SortChanged(col As GridColumn)
            If col.SortDirection <> SortDirection.None Then
                For Each c As GridColumn In Columns
                    If c IsNot col Then c.SortField = SortDirection.None
                Next
            End If
            If View IsNot Nothing Then
                Dim sorted As GridColumn = Columns.FirstOrDefault(Function(c) c.SortDirection <> SortDirection.None)
                If sorted Is Nothing OrElse Not View.Table.Columns.Contains(sorted.DataPropertyName) Then
                    View.Sort = ""
                Else
                    View.Sort = "[" & sorted.DataPropertyName & "]" & If(sorted.SortDirection = SortDirection.Descending, " DESC", " ASC")
                End If
            End If
            Changed()
        End Sub
    End Class

    ' The header area of a panel: the tree of group headers above the column headers.
    Public Class GridColumnHeader
        Public ReadOnly Property GroupHeaders As ColumnGroupHeaderCollection

        Friend Sub New(panel As GridPanel)
            GroupHeaders = New ColumnGroupHeaderCollection(panel, Nothing)
        End Sub

        ' The innermost group header spanning the given display index, or Nothing.
        Public Function GetParentHeader(displayIndex As Integer) As ColumnGroupHeader
            Return FindParent(GroupHeaders, displayIndex)
        End Function

        Private Function FindParent(list As ColumnGroupHeaderCollection, index As Integer) As ColumnGroupHeader
            For Each h As ColumnGroupHeader In list
                If h.StartDisplayIndex <= index AndAlso index <= h.EndDisplayIndex Then
                    Dim inner As ColumnGroupHeader = FindParent(h.GroupHeaders, index)
                    Return If(inner, h)
                End If
            Next
            Return Nothing
        End Function
    End Class

    Public Class GridColumnCollection
        Implements IEnumerable(Of GridColumn)

        Private ReadOnly _panel As GridPanel
        Private ReadOnly _list As New List(Of GridColumn)
        Private ReadOnly _order As New List(Of GridColumn)

        Friend Sub New(panel As GridPanel)
            _panel = panel
        End Sub

        ' Nothing when no column has that name.
        Default Public ReadOnly Property Item(name As String) As GridColumn
            Get
                Return _list.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As GridColumn
            Get
                Return _list(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Public Function GetDisplayIndex(column As GridColumn) As Integer
            If column Is Nothing Then Return -1
            Return _order.IndexOf(column)
        End Function

        Public Function ColumnAtDisplayIndex(index As Integer) As GridColumn
            If index < 0 OrElse index >= _order.Count Then Return Nothing
            Return _order(index)
        End Function

        Friend ReadOnly Property InDisplayOrder As List(Of GridColumn)
            Get
                Return _order
            End Get
        End Property

        Friend Sub Add(column As GridColumn)
            column.Panel = _panel
            column.ColumnIndex = _list.Count
            _list.Add(column)
            _order.Add(column)
        End Sub

        Friend Sub Reset()
            For Each c As GridColumn In _list
                c.Panel = Nothing
            Next
            _list.Clear()
            _order.Clear()
        End Sub

        ' -1 puts the column back at its collection position.
        Friend Sub MoveTo(column As GridColumn, displayIndex As Integer)
            If Not _order.Remove(column) Then Return
            If displayIndex < 0 Then displayIndex = column.ColumnIndex
            _order.Insert(Math.Min(displayIndex, _order.Count), column)
            _panel.Changed()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of GridColumn) Implements IEnumerable(Of GridColumn).GetEnumerator
            Return _list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class GridColumn
        Friend Panel As GridPanel
        Friend SelectedField As Boolean
        Friend SortField As SortDirection
        Friend CellFormat As String = ""
        ' Layout, filled by the control: display position, x in content pixels, top of the header cell.
        Friend Pos, X, HeaderTop As Integer

        Public ReadOnly Property HeaderStyles As GridVisualStyles
        Public ReadOnly Property CellStyles As GridVisualStyles
        Public Property Name As String
        Public Property DataPropertyName As String
        Public Property ColumnIndex As Integer

        Public Sub New(name As String)
            Me.Name = name
            _headerText = name
            HeaderStyles = New GridVisualStyles(AddressOf Changed)
            CellStyles = New GridVisualStyles(AddressOf Changed)
        End Sub

        Private Sub Changed()
            If Panel IsNot Nothing Then Panel.Changed()
        End Sub

        Private _headerText As String
        Public Property HeaderText As String
            Get
                Return _headerText
            End Get
            Set(value As String)
                _headerText = value
                Changed()
            End Set
        End Property

        Private _width As Integer = 100
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = Math.Max(10, value)
                Changed()
            End Set
        End Property

        Private _visible As Boolean = True
        ' A hidden column cannot stay selected.
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Not value Then SelectedField = False
                Changed()
            End Set
        End Property

        Public Property IsSelected As Boolean
            Get
                Return SelectedField
            End Get
            Set(value As Boolean)
                SelectedField = value AndAlso _visible
                Changed()
            End Set
        End Property

        Public Property DisplayIndex As Integer
            Get
                If Panel Is Nothing Then Return -1
                Return Panel.Columns.GetDisplayIndex(Me)
            End Get
            Set(value As Integer)
                If Panel IsNot Nothing Then Panel.Columns.MoveTo(Me, value)
            End Set
        End Property

        ' Setting a direction sorts the rows by this column (None removes the sort).
        Public Property SortDirection As SortDirection
            Get
                Return SortField
            End Get
            Set(value As SortDirection)
                SortField = value
                If Panel IsNot Nothing Then Panel.SortChanged(Me)
            End Set
        End Property

        ' A GridDoubleInputEditControl type: its DisplayFormat formats the cells.
        Private _editorType As Type
        Public Property EditorType As Type
            Get
                Return _editorType
            End Get
            Set(value As Type)
                _editorType = value
                CellFormat = ""
                If value IsNot Nothing AndAlso GetType(GridDoubleInputEditControl).IsAssignableFrom(value) Then
                    Using editor As GridDoubleInputEditControl = CType(Activator.CreateInstance(value), GridDoubleInputEditControl)
                        CellFormat = editor.DisplayFormat
                    End Using
                End If
                Changed()
            End Set
        End Property
    End Class

    Public Class ColumnGroupHeader
        Friend ParentCollection As ColumnGroupHeaderCollection
        Friend SelectedField As Boolean
        ' Layout, filled by the control.
        Friend Level As Integer
        Friend Bounds As Rectangle

        Public ReadOnly Property GroupHeaders As ColumnGroupHeaderCollection
        Public ReadOnly Property HeaderStyles As GridVisualStyles
        Public Property Name As String = ""

        Public Sub New()
            GroupHeaders = New ColumnGroupHeaderCollection(Nothing, Me)
            HeaderStyles = New GridVisualStyles(AddressOf Changed)
        End Sub

        Friend Sub Changed()
            Dim p As GridPanel = FindPanel()
            If p IsNot Nothing Then p.Changed()
        End Sub

        Friend Function FindPanel() As GridPanel
            Dim c As ColumnGroupHeaderCollection = ParentCollection
            While c IsNot Nothing
                If c.Panel IsNot Nothing Then Return c.Panel
                If c.ParentHeader Is Nothing Then Return Nothing
                c = c.ParentHeader.ParentCollection
            End While
            Return Nothing
        End Function

        Public ReadOnly Property Collection As ColumnGroupHeaderCollection
            Get
                Return ParentCollection
            End Get
        End Property

        Public Property HeaderText As String = ""
        Public Property MinRowHeight As Integer
        ' A header with child headers spans its children; otherwise the indexes it was given.
        Private _start, _end As Integer
        Public Property StartDisplayIndex As Integer
            Get
                If GroupHeaders.Count = 0 Then Return _start
                Dim s As Integer = Integer.MaxValue
                For Each h As ColumnGroupHeader In GroupHeaders
                    If h.StartDisplayIndex >= 0 Then s = Math.Min(s, h.StartDisplayIndex)
                Next
                Return If(s = Integer.MaxValue, -1, s)
            End Get
            Set(value As Integer)
                _start = value
                Changed()
            End Set
        End Property

        Public Property EndDisplayIndex As Integer
            Get
                If GroupHeaders.Count = 0 Then Return _end
                Dim e As Integer = -1
                For Each h As ColumnGroupHeader In GroupHeaders
                    If h.StartDisplayIndex >= 0 Then e = Math.Max(e, h.EndDisplayIndex)
                Next
                Return e
            End Get
            Set(value As Integer)
                _end = value
                Changed()
            End Set
        End Property

        Public Property IsSelected As Boolean
            Get
                Return SelectedField
            End Get
            Set(value As Boolean)
                SelectedField = value
                Changed()
            End Set
        End Property

        ' False hides the column headers below this (leaf) group header.
        Private _showColumnHeaders As Tbool = Tbool.NotSet
        Public Property ShowColumnHeaders As Tbool
            Get
                Return _showColumnHeaders
            End Get
            Set(value As Tbool)
                _showColumnHeaders = value
                Changed()
            End Set
        End Property
    End Class

    Public Class ColumnGroupHeaderCollection
        Implements IEnumerable(Of ColumnGroupHeader)

        Friend ReadOnly Panel As GridPanel
        Friend ReadOnly ParentHeader As ColumnGroupHeader
        Private ReadOnly _list As New List(Of ColumnGroupHeader)

        Friend Sub New(panel As GridPanel, parentHeader As ColumnGroupHeader)
            Me.Panel = panel
            Me.ParentHeader = parentHeader
        End Sub

        Private Sub Changed()
            If Panel IsNot Nothing Then
                Panel.Changed()
            ElseIf ParentHeader IsNot Nothing Then
                ParentHeader.Changed()
            End If
        End Sub

        Public Sub Add(header As ColumnGroupHeader)
            If header Is Nothing Then Return
            header.ParentCollection = Me
            _list.Add(header)
            Changed()
        End Sub

        Public Sub Remove(header As ColumnGroupHeader)
            If _list.Remove(header) Then
                header.ParentCollection = Nothing
                Changed()
            End If
        End Sub

        Public Sub Clear()
            For Each h As ColumnGroupHeader In _list
                h.ParentCollection = Nothing
            Next
            _list.Clear()
            Changed()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Friend Sub ClearSelection()
            For Each h As ColumnGroupHeader In _list
                h.SelectedField = False
                h.GroupHeaders.ClearSelection()
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ColumnGroupHeader) Implements IEnumerable(Of ColumnGroupHeader).GetEnumerator
            Return _list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class GridRow
        Private ReadOnly _row As DataRowView

        Friend Sub New(row As DataRowView)
            _row = row
        End Sub

        Public Function GetCell(index As Integer) As GridCell
            Return New GridCell(_row(index))
        End Function
    End Class

    Public Class GridCell
        Public ReadOnly Property Value As Object

        Friend Sub New(value As Object)
            Me.Value = value
        End Sub
    End Class

    ' Display-index ranges; overlapping or adjacent ranges merge into one.
    Public Class SelectedElements
        Public ReadOnly Property Ranges As New List(Of SelectedRange)

        Public Sub AddRange(startIndex As Integer, endIndex As Integer)
            Ranges.Add(New SelectedRange(Math.Min(startIndex, endIndex), Math.Max(startIndex, endIndex)))
            Dim sorted As List(Of SelectedRange) = Ranges.OrderBy(Function(r) r.StartIndex).ToList()
            Ranges.Clear()
            For Each r As SelectedRange In sorted
                If Ranges.Count > 0 AndAlso r.StartIndex <= Ranges(Ranges.Count - 1).EndIndex + 1 Then
                    Dim last As SelectedRange = Ranges(Ranges.Count - 1)
                    Ranges(Ranges.Count - 1) = New SelectedRange(last.StartIndex, Math.Max(last.EndIndex, r.EndIndex))
                Else
                    Ranges.Add(r)
                End If
            Next
        End Sub
    End Class

    Public Class SelectedRange
        Public ReadOnly Property StartIndex As Integer
        Public ReadOnly Property EndIndex As Integer

        Public Sub New(startIndex As Integer, endIndex As Integer)
            Me.StartIndex = startIndex
            Me.EndIndex = endIndex
        End Sub
    End Class

    ' Numeric cell editor; a column whose EditorType is one of these shows values with DisplayFormat.
    Public Class GridDoubleInputEditControl
        Inherits TextBox
        Public Property DisplayFormat As String = ""
    End Class

    Public Class GridFilterExprColors
        Public Property SysFunction As Color
    End Class

    Public Class GridColumnHeaderClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property GridColumn As GridColumn
        Public ReadOnly Property MouseEventArgs As MouseEventArgs

        Public Sub New(column As GridColumn, e As MouseEventArgs)
            GridColumn = column
            MouseEventArgs = e
        End Sub
    End Class

    Public Class GridColumnGroupHeaderClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property GridPanel As GridPanel
        Public ReadOnly Property GroupHeader As ColumnGroupHeader
        Public ReadOnly Property MouseEventArgs As MouseEventArgs

        Public Sub New(panel As GridPanel, header As ColumnGroupHeader, e As MouseEventArgs)
            GridPanel = panel
            GroupHeader = header
            MouseEventArgs = e
        End Sub
    End Class

    Public Class GridColumnGroupHeaderResizedEventArgs
        Inherits EventArgs
    End Class

    Public Class GridColumnGroupHeaderMarkupLinkClickEventArgs
        Inherits EventArgs
    End Class

    Public Class GridColumnHeaderMarkupLinkClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property GridPanel As GridPanel
        Public ReadOnly Property GridColumn As GridColumn

        Public Sub New(panel As GridPanel, column As GridColumn)
            GridPanel = panel
            GridColumn = column
        End Sub
    End Class

    Public Class GridDataBindingCompleteEventArgs
        Inherits EventArgs
        Public ReadOnly Property GridPanel As GridPanel

        Public Sub New(panel As GridPanel)
            GridPanel = panel
        End Sub
    End Class

End Namespace
