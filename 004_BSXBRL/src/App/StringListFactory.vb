Namespace Global.App
    ''' <summary>
    ''' CreateList and CreateStringList both return a new, empty List(Of String) on each call, so
    ''' callers never share an instance.
    ''' </summary>
    Public NotInheritable Class StringListFactory
        Public Shared Function CreateList() As List(Of String)
            Return New List(Of String)()
        End Function
        Public Shared Function CreateStringList() As List(Of String)
            Return New List(Of String)()
        End Function
    End Class
End Namespace
