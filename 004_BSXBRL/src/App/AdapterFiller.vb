Namespace Global.App
    Public NotInheritable Class AdapterFiller
        Public Shared Function Fill(adapter As Object, data As Object) As Integer
            ' The late-bound Fill result is converted to Integer on return, so a non-numeric
            ' result fails at that conversion.
            Return adapter.Fill(data)
        End Function
    End Class
End Namespace
