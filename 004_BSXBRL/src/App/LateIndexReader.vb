Namespace Global.App
    Public NotInheritable Class LateIndexReader
        Public Shared Function InvokeGet(target, args, names)
            ' Performs a late-bound default-index or array read, using args as the indices.
            Return Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateIndexGet(target, args, names)
        End Function
    End Class
End Namespace
