' Stand-in for DevComponents AdvTree (commercial, not to be had here): the tree's nodes, their
' collection, the cell passed by AfterCheck, the connector, the event-args and the enums.
Imports System.Collections.ObjectModel
Imports DevComponents.DotNetBar

Namespace DevComponents.AdvTree

    Public Enum eExpandButtonType
        Rectangle
        Ellipse
    End Enum

    Public Enum eSelectionStyle
        HighlightCells
        FullRowSelect
        NodeMarker
    End Enum

    ' What caused a check, expand or collapse.
    Public Enum eTreeAction
        Code
        Mouse
        Keyboard
    End Enum

    ' Rows of a tree, or tiles in a wrapping grid (the data-bound statistics view).
    Public Enum eView
        Tree
        Tile
    End Enum

    Public Class NodeConnector
        Public Property LineColor As Color = Color.Gray
    End Class

    Public Class ElementStyleCollection
        Inherits Collection(Of ElementStyle)
    End Class

    ' The cell of a node (each node has one here); Parent is the owning node.
    Public Class Cell
        Private ReadOnly _Parent As Node

        Friend Sub New(owner As Node)
            _Parent = owner
        End Sub

        Public ReadOnly Property Parent As Node
            Get
                Return _Parent
            End Get
        End Property
    End Class

    Public Class AdvTreeCellEventArgs
        Inherits EventArgs

        Public Sub New(action As eTreeAction, cell As Cell)
            Me.Action = action
            Me.Cell = cell
        End Sub

        Public ReadOnly Property Action As eTreeAction
        Public ReadOnly Property Cell As Cell
    End Class

    Public Class AdvTreeNodeEventArgs
        Inherits EventArgs

        Public Sub New(action As eTreeAction, node As Node)
            Me.Action = action
            Me.Node = node
        End Sub

        Public ReadOnly Property Action As eTreeAction
        Public ReadOnly Property Node As Node
    End Class

    Public Class Node
        Implements IDisposable

        Private _Text As String = ""
        Private _Checked As Boolean
        Private _CheckBoxVisible As Boolean
        Friend _Expanded As Boolean
        Friend _Parent As Node
        Friend _Tree As AdvTree          ' set on root nodes only
        Friend TileLines As String()      ' field values of a data-bound node
        Friend ReadOnly Cell As Cell
        Private ReadOnly _Nodes As NodeCollection

        Public Sub New()
            Cell = New Cell(Me)
            _Nodes = New NodeCollection(Me, Nothing)
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property FullRowBackground As Boolean

        Public Property Style As ElementStyle
            Get
                Return _Style
            End Get
            Set(value As ElementStyle)
                _Style = value
                TreeControl?.Invalidate()
            End Set
        End Property
        Private _Style As ElementStyle

        Public ReadOnly Property Nodes As NodeCollection
            Get
                Return _Nodes
            End Get
        End Property

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = If(value, "")
                TreeControl?.NodesChanged()
            End Set
        End Property

        Public Property CheckBoxVisible As Boolean
            Get
                Return _CheckBoxVisible
            End Get
            Set(value As Boolean)
                _CheckBoxVisible = value
                TreeControl?.NodesChanged()
            End Set
        End Property

        ' Setting it from code raises AfterCheck with eTreeAction.Code when the value changes.
        Public Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(value As Boolean)
                SetChecked(value, eTreeAction.Code)
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return _Expanded
            End Get
            Set(value As Boolean)
                SetExpanded(value, eTreeAction.Code)
            End Set
        End Property

        Public ReadOnly Property Parent As Node
            Get
                Return _Parent
            End Get
        End Property

        ' Root nodes are level 0.
        Public ReadOnly Property Level As Integer
            Get
                Return If(_Parent Is Nothing, 0, _Parent.Level + 1)
            End Get
        End Property

        Public ReadOnly Property TreeControl As AdvTree
            Get
                Return If(_Parent Is Nothing, _Tree, _Parent.TreeControl)
            End Get
        End Property

        Public Sub Expand()
            SetExpanded(True, eTreeAction.Code)
        End Sub

        Public Sub Collapse()
            SetExpanded(False, eTreeAction.Code)
        End Sub

        ' A node holds no unmanaged resources: it stays where it is (the program clears its children after).
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Friend Sub SetChecked(value As Boolean, action As eTreeAction)
            If _Checked = value Then Return
            _Checked = value
            TreeControl?.OnNodeChecked(Me, action)
        End Sub

        Friend Sub SetExpanded(value As Boolean, action As eTreeAction)
            If _Expanded = value Then Return
            _Expanded = value
            TreeControl?.OnNodeExpanded(Me, action)
        End Sub

        Public Overrides Function ToString() As String
            Return _Text
        End Function
    End Class

    ' Children of a node, or the root nodes of a tree.
    Public Class NodeCollection
        Inherits Collection(Of Node)

        Private ReadOnly _OwnerNode As Node
        Private ReadOnly _OwnerTree As AdvTree

        Friend Sub New(ownerNode As Node, ownerTree As AdvTree)
            _OwnerNode = ownerNode
            _OwnerTree = ownerTree
        End Sub

        Private Sub Changed()
            Dim t = If(_OwnerTree, _OwnerNode?.TreeControl)
            t?.NodesChanged()
        End Sub

        Private Sub Attach(item As Node)
            ' A node moved from another collection leaves it first.
            If item._Parent IsNot Nothing Then
                item._Parent.Nodes.Remove(item)
            ElseIf item._Tree IsNot Nothing Then
                item._Tree.Nodes.Remove(item)
            End If
            item._Parent = _OwnerNode
            item._Tree = _OwnerTree
        End Sub

        Private Shared Sub Detach(item As Node)
            item._Parent = Nothing
            item._Tree = Nothing
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Node)
            Attach(item)
            MyBase.InsertItem(Math.Min(index, Count), item)
            Changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As Node)
            Detach(Me(index))
            Attach(item)
            MyBase.SetItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Detach(Me(index))
            MyBase.RemoveItem(index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each n In Me
                Detach(n)
            Next
            MyBase.ClearItems()
            Changed()
        End Sub

        Public Sub AddRange(nodes As Node())
            For Each n In nodes
                Add(n)
            Next
        End Sub

        ' Nodes whose Name equals key (ignoring case), in tree order; with searchAllChildren also the descendants.
        Public Function Find(key As String, searchAllChildren As Boolean) As Node()
            Dim found As New List(Of Node)
            FindInto(Me, key, searchAllChildren, found)
            Return found.ToArray()
        End Function

        Private Shared Sub FindInto(nodes As NodeCollection, key As String, deep As Boolean, found As List(Of Node))
            For Each n In nodes
                If String.Equals(n.Name, key, StringComparison.OrdinalIgnoreCase) Then found.Add(n)
                If deep Then FindInto(n.Nodes, key, True, found)
            Next
        End Sub
    End Class

End Namespace
