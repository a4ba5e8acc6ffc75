Namespace Global.App
    Public NotInheritable Class ListIndexFinder
        Public Shared Function IndexOf(list As Object, value As Object) As Integer
            ' Returns -1 when the value is absent, and the first match when duplicates exist.
            Return list.IndexOf(value)
        End Function
    End Class
End Namespace
