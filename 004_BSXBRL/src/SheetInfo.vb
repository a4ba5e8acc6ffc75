''' <summary>
''' Pairs a sheet name with a row number in two plain read-write properties; neither setter checks
''' its value, so rows may be zero or negative and names Nothing.
''' </summary>
Public Class SheetInfo
    '行
    Private _SheetRow As Integer
    'シート名
    Private _SheetName As String

    Public Property SheetRow As Integer
        Get
            Return _SheetRow
        End Get
        Set(value As Integer)
            _SheetRow = value
        End Set
    End Property

    Public Property SheetName As String
        Get
            Return _SheetName
        End Get
        Set(value As String)
            _SheetName = value
        End Set
    End Property
End Class
