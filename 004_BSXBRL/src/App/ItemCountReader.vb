Namespace Global.App
    Public NotInheritable Class ItemCountReader
        ''' <summary>
        ''' Both methods read Count by late binding. The object only needs a Count property.
        ''' </summary>
        Public Shared Function Count(items As Object) As Integer
            Return items.Count
        End Function
        Public Shared Function GetCount(items As Object) As Integer
            Return items.Count
        End Function
    End Class
End Namespace
