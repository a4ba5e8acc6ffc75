' Stand-in for AdvancedDataGridView.TreeGridNode and TreeGridNodeCollection (third-party tree grid, not served
' here): a grid row that holds child rows. A node's row is in the grid only while all its ancestors are expanded.
Namespace AdvancedDataGridView

    Public Class TreeGridNode
        Inherits DataGridViewRow

        Private _grid As TreeGridView
        Private _parent As TreeGridNode
        Private _nodes As TreeGridNodeCollection
        Private _expanded As Boolean
        Private _isRoot As Boolean
        Private _pending As Object()

        Public Property ImageIndex As Integer = -1
        Public Property Image As Image
        ''' <summary>Values the callers keep with a node besides its cells.</summary>
        Public Property Value As Object
        Public Property ValueMember As Object
        Public Property Name As String

        Public Sub New()
            _nodes = New TreeGridNodeCollection(Me)
        End Sub

        Friend Sub MarkRoot(ByVal grid As TreeGridView)
            _grid = grid
            _isRoot = True
            _expanded = True
        End Sub

        Public ReadOnly Property Nodes As TreeGridNodeCollection
            Get
                Return _nodes
            End Get
        End Property

        ''' <summary>The parent node; Nothing for a top-level node.</summary>
        Public ReadOnly Property Parent As TreeGridNode
            Get
                If _parent Is Nothing OrElse _parent._isRoot Then Return Nothing
                Return _parent
            End Get
        End Property

        ''' <summary>The position among the siblings (not the grid row index). It follows the node's place in its
        ''' parent's Nodes, so a value set (callers renumber the children in that order) is already what Get gives.</summary>
        Public Shadows Property Index As Integer
            Get
                If _parent Is Nothing Then Return -1
                Return _parent._nodes.IndexOf(Me)
            End Get
            Set(ByVal value As Integer)
            End Set
        End Property

        ''' <summary>The grid row index while shown, else -1.</summary>
        Public ReadOnly Property RowIndex As Integer
            Get
                If MyBase.DataGridView Is Nothing Then Return -1
                Return MyBase.Index
            End Get
        End Property

        ''' <summary>The depth in the tree; it follows from the parents, so a value set (parent's level + 1) is already
        ''' what Get gives.</summary>
        Public Property Level As Integer
            Get
                Dim l As Integer = 0
                Dim n As TreeGridNode = Me
                While n._parent IsNot Nothing
                    l += 1
                    n = n._parent
                End While
                Return l
            End Get
            Set(ByVal value As Integer)
            End Set
        End Property

        Public ReadOnly Property HasChildren As Boolean
            Get
                Return _nodes.Count > 0
            End Get
        End Property

        Public ReadOnly Property IsLeaf As Boolean
            Get
                Return _nodes.Count = 0
            End Get
        End Property

        Public ReadOnly Property IsFirstSibling As Boolean
            Get
                Return Index = 0
            End Get
        End Property

        Public ReadOnly Property IsLastSibling As Boolean
            Get
                Return _parent IsNot Nothing AndAlso Index = _parent._nodes.Count - 1
            End Get
        End Property

        Public Function GetValue(ByVal columnIndex As Integer) As Object
            Return Cells(columnIndex).Value
        End Function

        ''' <summary>Reshows node's children in the grid, in their current order.</summary>
        Public Sub UpdateChildNodes(ByVal node As TreeGridNode)
            If node Is Nothing OrElse Not node._expanded OrElse Not node.IsShown OrElse node._grid Is Nothing Then Return
            node.HideChildren()
            node.ShowChildren()
        End Sub

        Public ReadOnly Property Expanded As Boolean
            Get
                Return _expanded
            End Get
        End Property

        ''' <summary>The text of the tree column.</summary>
        Public ReadOnly Property Text As String
            Get
                If _grid Is Nothing OrElse Cells.Count = 0 Then Return ""
                Dim v As Object = Cells(_grid.TreeColumnIndex()).Value
                Return If(v Is Nothing OrElse IsDBNull(v), "", v.ToString())
            End Get
        End Property

        Friend ReadOnly Property Owner As TreeGridNode
            Get
                Return _parent
            End Get
        End Property

        Friend ReadOnly Property Grid As TreeGridView
            Get
                Return _grid
            End Get
        End Property

        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _isRoot OrElse MyBase.DataGridView IsNot Nothing
            End Get
        End Property

        Public Function Expand() As Boolean
            If _expanded Then Return True
            If _grid IsNot Nothing AndAlso Not _grid.RaiseExpanding(Me) Then Return False
            _expanded = True
            If IsShown AndAlso _grid IsNot Nothing Then ShowChildren()
            If _grid IsNot Nothing Then _grid.RaiseExpanded(Me)
            Return True
        End Function

        Public Function Collapse() As Boolean
            If Not _expanded OrElse _isRoot Then Return True
            If _grid IsNot Nothing AndAlso Not _grid.RaiseCollapsing(Me) Then Return False
            If IsShown Then HideChildren()
            _expanded = False
            If _grid IsNot Nothing Then _grid.RaiseCollapsed(Me)
            Return True
        End Function

        Public Overrides Function Clone() As Object
            Dim n As TreeGridNode = CType(MyBase.Clone(), TreeGridNode)
            n._grid = Nothing
            n._parent = Nothing
            n._expanded = False
            n._isRoot = False
            n._nodes = New TreeGridNodeCollection(n)
            n._pending = _pending
            n.ImageIndex = ImageIndex
            n.Image = Image
            n.Value = Value
            n.ValueMember = ValueMember
            n.Name = Name
            Return n
        End Function

        ' Joins this node (and its subtree) to its parent's grid: cells from the grid's columns, then the values
        ' given to Nodes.Add before there was a grid.
        Friend Sub Attach(ByVal parent As TreeGridNode)
            _parent = parent
            SetGrid(parent._grid)
        End Sub

        Private Sub SetGrid(ByVal grid As TreeGridView)
            _grid = grid
            If grid Is Nothing Then Return
            If Cells.Count = 0 Then CreateCells(grid)
            If _pending IsNot Nothing Then
                SetCellValues(_pending)
                _pending = Nothing
            End If
            For Each c As TreeGridNode In _nodes
                c.SetGrid(grid)
            Next
        End Sub

        Friend Sub SetCellValues(ByVal values As Object())
            If _grid Is Nothing Then
                _pending = values
                Return
            End If
            For i As Integer = 0 To Math.Min(values.Length, Cells.Count) - 1
                Cells(i).Value = values(i)
            Next
        End Sub

        ' Grid position just after this node's last shown descendant.
        Friend Function NextRowPosition() As Integer
            If _expanded AndAlso _nodes.Count > 0 Then Return _nodes(_nodes.Count - 1).NextRowPosition()
            If _isRoot Then Return 0
            Return MyBase.Index + 1
        End Function

        ' Shows a child that was just put at position k of this node's children, with its shown descendants.
        Friend Sub ShowChild(ByVal k As Integer)
            If _grid Is Nothing OrElse Not _expanded OrElse Not IsShown Then Return
            Dim position As Integer = If(k = 0, If(_isRoot, 0, MyBase.Index + 1), _nodes(k - 1).NextRowPosition())
            Dim child As TreeGridNode = _nodes(k)
            _grid.InsertRow(position, child)
            If child._expanded Then child.ShowChildren()
        End Sub

        Friend Sub ShowChildren()
            For k As Integer = 0 To _nodes.Count - 1
                ShowChild(k)
            Next
        End Sub

        Friend Sub HideChildren()
            For Each c As TreeGridNode In _nodes
                c.HideRow()
            Next
        End Sub

        Friend Sub HideRow()
            If MyBase.DataGridView Is Nothing Then Return
            HideChildren()
            _grid.Rows.Remove(Me)
        End Sub
    End Class

    Public Class TreeGridNodeCollection
        Implements IEnumerable(Of TreeGridNode)

        Private ReadOnly _owner As TreeGridNode
        Private ReadOnly _list As New List(Of TreeGridNode)

        Friend Sub New(ByVal owner As TreeGridNode)
            _owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As TreeGridNode
            Get
                Return _list(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Public Function Add(ByVal node As TreeGridNode) As TreeGridNode
            Insert(_list.Count, node)
            Return node
        End Function

        ''' <summary>Adds a node whose cells take the given values, in column order.</summary>
        Public Function Add(ByVal ParamArray values As Object()) As TreeGridNode
            Dim node As New TreeGridNode()
            Add(node)
            node.SetCellValues(values)
            Return node
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal node As TreeGridNode)
            If node.Owner IsNot Nothing Then node.Owner.Nodes.Remove(node)
            _list.Insert(index, node)
            node.Attach(_owner)
            _owner.ShowChild(index)
        End Sub

        Public Function Remove(ByVal node As TreeGridNode) As Boolean
            If Not _list.Contains(node) Then Return False
            node.HideRow()
            ' The removed node keeps its Parent: callers reach the old siblings through it afterwards.
            Return _list.Remove(node)
        End Function

        Public Sub RemoveAt(ByVal index As Integer)
            Remove(_list(index))
        End Sub

        Public Sub Clear()
            For Each n As TreeGridNode In _list
                n.HideRow()
            Next
            _list.Clear()
        End Sub

        Public Function IndexOf(ByVal node As TreeGridNode) As Integer
            Return _list.IndexOf(node)
        End Function

        Friend Sub SortBy(ByVal comparison As Comparison(Of TreeGridNode))
            Dim shown As Boolean = _owner.Expanded AndAlso _owner.IsShown AndAlso _owner.Grid IsNot Nothing
            If shown Then _owner.HideChildren()
            Dim sorted As List(Of TreeGridNode) = _list.OrderBy(Function(n) n, Comparer(Of TreeGridNode).Create(comparison)).ToList()
            _list.Clear()
            _list.AddRange(sorted)
            If shown Then _owner.ShowChildren()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of TreeGridNode) Implements IEnumerable(Of TreeGridNode).GetEnumerator
            Return _list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

End Namespace
