Namespace Global.App
    Public NotInheritable Class SingletonHolder1173
        Public Shared Function GetEnumerator(entries As Object) As Object
            Return entries.GetEnumerator()
        End Function
    End Class
End Namespace
