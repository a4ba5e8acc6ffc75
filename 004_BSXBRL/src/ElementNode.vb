' Keeps, per tree node, a label and element name, order and indent numbers, a full path in names
' and in labels, display and abstract flags, a data type, a weight, and two numeric and two text
' flag slots. Nodes link both ways, downward through the ChildNodes list and upward through
' ParentNode. Neither setter updates the other side, so code that builds the tree must set both
' links. No member computes FullPath, Indent or Order; they hold whatever the builder stores.
Imports System

''' <summary>
''' Serializable with two-way links, so serializing any one node also writes every node reachable
''' through ParentNode and ChildNodes, that is, the whole connected tree.
''' </summary>
<Serializable()> Public Class ElementNode
    'This structure holds the schema information for each node in the form. 
    Private _LabelName As String = ""
    Private _ElementName As String = ""
    Private _Id As Integer = 0
    Private _Order As Integer = 0
    Private _Indent As Integer = 0
    ''' <summary>
    ''' FullPath and _FullPathLbls are separate stored strings; changing a node's name or label
    ''' refreshes neither, nor those of its descendants.
    ''' </summary>
    Private _FullPath As String = ""
    Private _FullPathLbls As String = ""

    ''' <summary>
    ''' Starts as an empty list, so ChildNodes can be enumerated on a fresh node without a null
    ''' check.
    ''' </summary>
    Private _ChildNodes As List(Of ElementNode) = New List(Of ElementNode)

    Private _ParentNode As ElementNode = Nothing 'A reference to the parent node. Stored as a reference to avoid duplicity of objects

    Private _DataType As String = ""

    Private _TagWeight As Integer = 0

    ''' <summary>
    ''' Display and IsAbstract both stay False until a builder sets them.
    ''' </summary>
    Private _Display As Boolean = False

    Private _DisplayName As String = ""

    ''' <summary>
    ''' Assigning Nothing to a Decimal gives 0, so Flag_N1 and Flag_N2 read 0 when unset, and an
    ''' unset flag can't be told apart from a stored zero.
    ''' </summary>
    Private _Flag_N1 As Decimal = Nothing
    Private _Flag_N2 As Decimal = Nothing
    Private _Flag_C1 As String = ""
    Private _Flag_C2 As String = ""
    Private _IsAbstract As Boolean = False
    Public Property Display() As Boolean
        Get
            Return _Display
        End Get
        Set(ByVal Value As Boolean)
            _Display = Value
        End Set
    End Property
    Public Property IsAbstract() As Boolean
        Get
            Return _IsAbstract
        End Get
        Set(ByVal Value As Boolean)
            _IsAbstract = Value
        End Set
    End Property
    Public Property LabelName() As String
        Get
            Return _LabelName
        End Get
        Set(ByVal Value As String)
            _LabelName = Value
        End Set
    End Property
    Public Property Flag_C1() As String
        Get
            Return _Flag_C1
        End Get
        Set(ByVal Value As String)
            _Flag_C1 = Value
        End Set
    End Property
    Public Property Flag_C2() As String
        Get
            Return _Flag_C2
        End Get
        Set(ByVal Value As String)
            _Flag_C2 = Value
        End Set
    End Property
    Public Property ElementName() As String
        Get
            Return _ElementName
        End Get
        Set(ByVal Value As String)
            _ElementName = Value
        End Set
    End Property
    Public Property DisplayName() As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal Value As String)
            _DisplayName = Value
        End Set
    End Property
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal Value As Integer)
            _Id = Value
        End Set
    End Property
    Public Property Order() As Integer
        Get
            Return _Order
        End Get
        Set(ByVal Value As Integer)
            _Order = Value
        End Set
    End Property
    Public Property TagWeight() As Integer
        Get
            Return _TagWeight
        End Get
        Set(ByVal Value As Integer)
            _TagWeight = Value
        End Set
    End Property
    Public Property Indent() As Integer
        Get
            Return _Indent
        End Get
        Set(ByVal Value As Integer)
            _Indent = Value
        End Set
    End Property
    Public Property FullPath() As String
        Get
            Return _FullPath
        End Get
        Set(ByVal Value As String)
            _FullPath = Value
        End Set
    End Property
    Public Property FullPathLabels() As String
        Get
            Return _FullPathLbls
        End Get
        Set(ByVal Value As String)
            _FullPathLbls = Value
        End Set
    End Property

    Public Property ChildNodes() As List(Of ElementNode)
        Get
            Return _ChildNodes
        End Get
        Set(ByVal Value As List(Of ElementNode))
            ' Replacing the list does not set ParentNode on the new children or clear it on the
            ' old ones.
            _ChildNodes = Value
        End Set
    End Property
    Public Property ParentNode() As ElementNode
        Get
            Return _ParentNode
        End Get
        Set(ByVal Value As ElementNode)
            _ParentNode = Value
        End Set
    End Property
    Public Property DataType() As String
        Get
            Return _DataType
        End Get
        Set(ByVal Value As String)
            _DataType = Value
        End Set
    End Property

    Public Property Flag_N1() As Decimal
        Get
            Return _Flag_N1
        End Get
        Set(ByVal Value As Decimal)
            _Flag_N1 = Value
        End Set
    End Property
    Public Property Flag_N2() As Decimal
        Get
            Return _Flag_N2
        End Get
        Set(ByVal Value As Decimal)
            _Flag_N2 = Value
        End Set
    End Property
End Class
