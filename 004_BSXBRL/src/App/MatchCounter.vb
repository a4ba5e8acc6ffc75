Namespace Global.App
    Public NotInheritable Class MatchCounter
        Public Shared Function Count(items As Object) As Integer
            ' Reads Count by late binding.
            Return items.Count
        End Function
    End Class
End Namespace
