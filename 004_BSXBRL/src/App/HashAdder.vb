Namespace Global.App
    Public NotInheritable Class HashAdder
        Public Shared Sub AddEntry(table, key, value)
            ' Hashtable.Add throws if the key is already present or is Nothing.
            table.Add(key, value)
        End Sub
    End Class
End Namespace
