Namespace Global.App
    Public NotInheritable Class IntListFactory
        ''' <summary>
        ''' Each call returns a new, empty, unshared list.
        ''' </summary>
        Public Shared Function CreateIntList() As List(Of Integer)
            Return New List(Of Integer)()
        End Function
    End Class
End Namespace
