Namespace Global.App
    Public NotInheritable Class ListAccess
        ''' <summary>
        ''' GetItem and ItemAt are identical late-bound reads.
        ''' </summary>
        Public Shared Function GetItem(list, index)
            Return list(index)
        End Function
        Public Shared Function ItemAt(list, index)
            Return list(index)
        End Function
    End Class
End Namespace
