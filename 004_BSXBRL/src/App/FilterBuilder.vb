Namespace Global.App
    Public NotInheritable Class FilterBuilder
        ''' <summary>
        ''' Joins a and b as strings with &amp;; for example "Name='" and "x'" give "Name='x'".
        ''' </summary>
        Public Shared Function BuildFilter(a, b)
            Return a & b
        End Function
    End Class
End Namespace
