' Carries three independent strings (cell data, a cell reference and an account name), each
' starting as an empty string rather than Nothing.
Imports System

''' <summary>
''' Marked Serializable so .NET serializers can write instances out; all three fields are plain
''' strings, so they serialize directly.
''' </summary>
<Serializable()> Public Class CellDetails
    Private _CellData As String = ""
    Private _CellRef As String = ""
    Private _AccountName As String = ""

    Public Property CellData() As String
        Get
            Return _CellData
        End Get
        Set(ByVal Value As String)
            _CellData = Value
        End Set
    End Property
    Public Property CellRef() As String
        Get
            Return _CellRef
        End Get
        Set(ByVal Value As String)
            _CellRef = Value
        End Set
    End Property
    Public Property AccountName() As String
        Get
            Return _AccountName
        End Get
        Set(ByVal Value As String)
            _AccountName = Value
        End Set
    End Property

End Class
