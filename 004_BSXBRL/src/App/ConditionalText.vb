Namespace Global.App
    Public NotInheritable Class ConditionalText
        Public Shared Function Choose(condition, whenTrue, whenFalse)
            ' CBool converts condition at run time, so "True" or a nonzero number picks whenTrue,
            ' and a string that is not Boolean throws. IfText is identical.
            Return If(CBool(condition), whenTrue, whenFalse)
        End Function
        Public Shared Function IfText(condition, whenTrue, whenFalse)
            Return If(CBool(condition), whenTrue, whenFalse)
        End Function
    End Class
End Namespace
