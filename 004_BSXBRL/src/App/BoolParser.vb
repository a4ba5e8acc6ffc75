Namespace Global.App
    Public NotInheritable Class BoolParser
        Public Shared Function ToBoolean(o) As Boolean
            ' A Regex Match is judged by its Success property; anything else goes through CBool.
            Return If(TypeOf o Is System.Text.RegularExpressions.Match, o.Success, CBool(o))
        End Function
        Public Shared Function Parse(o) As Boolean
            ' Parse and IsSuccess both delegate to ToBoolean.
            Return ToBoolean(o)
        End Function
        Public Shared Function IsSuccess(o) As Boolean
            Return ToBoolean(o)
        End Function
    End Class
End Namespace
