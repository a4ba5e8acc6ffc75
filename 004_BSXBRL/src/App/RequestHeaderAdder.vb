Namespace Global.App
    Public NotInheritable Class RequestHeaderAdder
        Public Shared Sub AddHeader(headers As Object, name As Object, value As Object)
            ' Calls Add on the headers collection, passing name and then value, looked up at run
            ' time.
            headers.Add(name, value)
        End Sub
    End Class
End Namespace
