' Stand-in for AdvancedDataGridView.TreeGridView (third-party tree grid, not served here): a DataGridView whose rows
' are the shown nodes of a tree. Only the members the 004 callers use; written from those callers.
Namespace AdvancedDataGridView

    Public Class TreeGridView
        Inherits GenericDataGridView.GenericDataGridView

        Private ReadOnly _root As TreeGridNode

        Public Event NodeExpanding As EventHandler(Of ExpandingEventArgs)
        Public Event NodeExpanded As EventHandler(Of ExpandedEventArgs)
        Public Event NodeCollapsing As EventHandler(Of CollapsingEventArgs)
        Public Event NodeCollapsed As EventHandler(Of CollapsedEventArgs)

        Public Property ImageList As ImageList
        Public Property TriCheck As Boolean
        Public Property ShowNodeImage As Boolean = True
        Public Property ShowLines As Boolean = True
        Public Property AllowAutoFilter As Boolean

        Public Property AllowMultipleSelection As Boolean
            Get
                Return MultiSelect
            End Get
            Set(ByVal value As Boolean)
                MultiSelect = value
            End Set
        End Property
        ''' <summary>Name of the column holding a row's id, read by the callers to build filters.</summary>
        Public Property RowIDColumn As String = "ID"

        Public Sub New()
            _root = New TreeGridNode()
            _root.MarkRoot(Me)
        End Sub

        Public ReadOnly Property Nodes As TreeGridNodeCollection
            Get
                Return _root.Nodes
            End Get
        End Property

        Public ReadOnly Property CurrentNode As TreeGridNode
            Get
                Return GetNodeForRow(CurrentRow)
            End Get
        End Property

        Public Function GetNodeForRow(ByVal row As DataGridViewRow) As TreeGridNode
            Return TryCast(row, TreeGridNode)
        End Function

        Public Function GetNodeForRow(ByVal index As Integer) As TreeGridNode
            If index < 0 OrElse index >= Rows.Count Then Return Nothing
            Return TryCast(Rows(index), TreeGridNode)
        End Function

        Public Sub Collapse(ByVal node As TreeGridNode)
            node.Collapse()
        End Sub

        Public Shadows Sub DoubleBuffered(ByVal value As Boolean)
            MyBase.DoubleBuffered = value
        End Sub

        ''' <summary>The node's index among its siblings, then its parent's, up to the top level, joined by "\".</summary>
        Public Function FullIndexPath(ByVal node As TreeGridNode) As String
            Dim parts As New List(Of String)
            Dim n As TreeGridNode = node
            While n IsNot Nothing
                parts.Add(n.Index.ToString())
                n = n.Parent
            End While
            Return String.Join("\", parts)
        End Function

        ''' <summary>The tree-column texts from the top-level node down to node, joined by "\", then path if given.</summary>
        Public Function FullPath(ByVal node As TreeGridNode, ByVal path As String) As String
            Dim parts As New List(Of String)
            Dim n As TreeGridNode = node
            While n IsNot Nothing
                parts.Insert(0, n.Text)
                n = n.Parent
            End While
            If Not String.IsNullOrEmpty(path) Then parts.Add(path)
            Return String.Join("\", parts)
        End Function

        ''' <summary>FullPath of a node with no extra part (the callers use it on top-level nodes).</summary>
        Public Function FullPathSpecial(ByVal node As TreeGridNode) As String
            Return FullPath(node, "")
        End Function

        ''' <summary>Orders the nodes by the named property (numbers by value, the rest as text) and reshows them.</summary>
        Public Sub SortNodesByProperty(ByVal nodes As TreeGridNodeCollection, ByVal propertyName As String)
            nodes.SortBy(Function(a, b)
                             Dim x As Object = CallByName(a, propertyName, CallType.Get)
                             Dim y As Object = CallByName(b, propertyName, CallType.Get)
                             If IsNumeric(x) AndAlso IsNumeric(y) Then Return CDbl(x).CompareTo(CDbl(y))
                             Return String.Compare(CStr(If(x, "")), CStr(If(y, "")), StringComparison.CurrentCulture)
                         End Function)
        End Sub

        ''' <summary>Index of the tree column (the first TreeGridColumn, else 0).</summary>
        Friend Function TreeColumnIndex() As Integer
            For Each c As DataGridViewColumn In Columns
                If TypeOf c Is TreeGridColumn Then Return c.Index
            Next
            Return 0
        End Function

        Friend Function RaiseExpanding(ByVal node As TreeGridNode) As Boolean
            Dim e As New ExpandingEventArgs(node)
            RaiseEvent NodeExpanding(Me, e)
            Return Not e.Cancel
        End Function

        Friend Sub RaiseExpanded(ByVal node As TreeGridNode)
            RaiseEvent NodeExpanded(Me, New ExpandedEventArgs(node))
        End Sub

        Friend Function RaiseCollapsing(ByVal node As TreeGridNode) As Boolean
            Dim e As New CollapsingEventArgs(node)
            RaiseEvent NodeCollapsing(Me, e)
            Return Not e.Cancel
        End Function

        Friend Sub RaiseCollapsed(ByVal node As TreeGridNode)
            RaiseEvent NodeCollapsed(Me, New CollapsedEventArgs(node))
        End Sub

        ' Shows a row at a grid position, before the new-row line when the grid has one.
        Friend Sub InsertRow(ByVal position As Integer, ByVal node As TreeGridNode)
            Dim last As Integer = Rows.Count - If(AllowUserToAddRows, 1, 0)
            If position >= last Then
                Rows.Insert(last, node)
            Else
                Rows.Insert(position, node)
            End If
        End Sub
    End Class

End Namespace
