Namespace Global.App
    Public NotInheritable Class ListCounter
        ''' <summary>
        ''' Count and GetCount are identical. Each needs a Count property on the object.
        ''' </summary>
        Public Shared Function Count(list) As Integer
            Return list.Count
        End Function
        Public Shared Function GetCount(list) As Integer
            Return list.Count
        End Function
    End Class
End Namespace
