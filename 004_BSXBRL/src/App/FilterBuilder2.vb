Namespace Global.App
    Public NotInheritable Class FilterBuilder2
        ''' <summary>
        ''' Each of the seven methods joins its four parts in order with &amp;, which turns numbers
        ''' into strings and Nothing into "". For example, "Tag", " = '", 5 and "'" give "Tag =
        ''' '5'". Any of the seven can be used; they return the same result.
        ''' </summary>
        Public Shared Function BuildFilter(a, b, c, d)
            Return a & b & c & d
        End Function
        Public Shared Function Build(a, b, c, d)
            Return a & b & c & d
        End Function
        Public Shared Function BuildCondition(a, b, c, d)
            Return a & b & c & d
        End Function
        Public Shared Function JoinParts(a, b, c, d)
            Return a & b & c & d
        End Function
        Public Shared Function Concat(a, b, c, d)
            Return a & b & c & d
        End Function
        Public Shared Function Concat4(a, b, c, d)
            Return a & b & c & d
        End Function
        Public Shared Function Combine(a, b, c, d)
            Return a & b & c & d
        End Function
    End Class
End Namespace
