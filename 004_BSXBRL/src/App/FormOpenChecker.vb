Namespace Global.App
    Public NotInheritable Class FormOpenChecker
        ''' <summary>
        ''' Both a Nothing form and a disposed one count as closed. OrElse makes sure IsDisposed is
        ''' never read on Nothing. IsDisposed, Check and IsFrmClose all call IsClosed, so all four
        ''' give the same result.
        ''' </summary>
        Public Shared Function IsClosed(form) As Boolean
            Return form Is Nothing OrElse form.IsDisposed
        End Function
        Public Shared Function IsDisposed(form) As Boolean
            Return IsClosed(form)
        End Function
        Public Shared Function Check(form) As Boolean
            Return IsClosed(form)
        End Function
        Public Shared Function IsFrmClose(form) As Boolean
            Return IsClosed(form)
        End Function
    End Class
End Namespace
