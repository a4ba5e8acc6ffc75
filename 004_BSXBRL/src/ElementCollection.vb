''' <summary>
''' Holds two separately settable string lists, element names and data, each starting empty; nothing
''' here keeps them the same length or pairs their entries by index, so callers must.
''' </summary>
<Serializable()> Public Class ElementCollection
    Private _ElementName As List(Of String) = New List(Of String)
    Private _Data As List(Of String) = New List(Of String)

    Public Property ElementName() As List(Of String)
        Get
            Return _ElementName
        End Get
        Set(ByVal Value As List(Of String))
            _ElementName = Value
        End Set
    End Property
    Public Property Data() As List(Of String)
        Get
            Return _Data
        End Get
        Set(ByVal Value As List(Of String))
            _Data = Value
        End Set
    End Property
End Class
