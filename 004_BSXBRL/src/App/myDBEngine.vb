Namespace Global.App
    Public NotInheritable Class myDBEngine
        ''' <summary>
        ''' True for both Nothing and DBNull.Value. OrElse skips IsDBNull when value is Nothing.
        ''' </summary>
        Public Shared Function Check_DBNULL(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse IsDBNull(value)
        End Function
    End Class
End Namespace
