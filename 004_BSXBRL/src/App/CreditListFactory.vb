' A new, empty list of the credit entry type declared elsewhere in this assembly.
Namespace Global.App
    Public NotInheritable Class CreditListFactory
        Public Shared Function Create() As Object
            Return Activator.CreateInstance(GetType(List(Of )).MakeGenericType(GetType(CreditListFactory).Assembly.GetTypes().First(Function(t) t.Name = "CrLedgerEntry")))
        End Function
    End Class
End Namespace
