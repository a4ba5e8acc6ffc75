Namespace Global.App
    Public NotInheritable Class KeyChecker
        Public Shared Function ContainsKey(table, key) As Boolean
            ' For dictionaries, a Nothing key throws ArgumentNullException instead of returning
            ' False.
            Return table.ContainsKey(key)
        End Function
    End Class
End Namespace
