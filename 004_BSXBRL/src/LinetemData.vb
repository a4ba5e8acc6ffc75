' Holds a label name, a data type, an IorD string and a namespace string for one line item.
' LabelName and DataType start empty, while _IorD and _NameSpace have no initializer and read
' Nothing until set.
Imports System
Imports Microsoft.VisualBasic
<Serializable()> Public Class LinetemData
    Private _LabelName As String = ""
    Private _DataType As String = ""
    Private _IorD As String
    Private _NameSpace As String
    Public Property LabelName() As String
        Get
            Return _LabelName
        End Get
        Set(ByVal Value As String)
            _LabelName = Value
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
    ''' <summary>
    ''' Exposed as NameSpaces, plural, though it stores the single _NameSpace string.
    ''' </summary>
    Public Property NameSpaces() As String
        Get
            Return _NameSpace
        End Get
        Set(ByVal Value As String)
            _NameSpace = Value
        End Set
    End Property
    Public Property IorD() As String
        Get
            Return _IorD
        End Get
        Set(ByVal Value As String)
            _IorD = Value
        End Set
    End Property
End Class
