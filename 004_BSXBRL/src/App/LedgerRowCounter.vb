Namespace Global.App
    Public NotInheritable Class LedgerRowCounter
        ''' <summary>
        ''' Reads Count by late binding.
        ''' </summary>
        Public Shared Function Count(list As Object) As Integer
            Return list.Count
        End Function
    End Class
End Namespace
