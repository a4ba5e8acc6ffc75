' A new, empty list of the debit entry type declared elsewhere in this assembly.
Namespace Global.App
    Public NotInheritable Class DebitEntryListFactory
        Public Shared Function Create() As Object
            Return Activator.CreateInstance(GetType(List(Of )).MakeGenericType(GetType(DebitEntryListFactory).Assembly.GetTypes().First(Function(t) t.Name = "DBLedgerEntry")))
        End Function
    End Class
End Namespace
