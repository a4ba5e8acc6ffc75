Namespace Global.App
    Public NotInheritable Class ElementBalanceReader
        ''' <summary>
        ''' Returns the element's Balance late-bound, without converting it to any type.
        ''' </summary>
        Public Shared Function GetBalance(element As Object) As Object
            Return element.Balance
        End Function
    End Class
End Namespace
