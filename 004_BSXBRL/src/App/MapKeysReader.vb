Namespace Global.App
    Public NotInheritable Class MapKeysReader
        Public Shared Function GetKeys(table) As ICollection
            ' Returns a live view of the table's keys rather than a copy.
            Return table.Keys
        End Function
    End Class
End Namespace
