Namespace Global.App
    Public NotInheritable Class FilterBuilder3
        ''' <summary>
        ''' Joins three parts in order with &amp;; Nothing parts add nothing to the result.
        ''' </summary>
        Public Shared Function BuildFilter(a, b, c)
            Return a & b & c
        End Function
    End Class
End Namespace
