Namespace Global.App
    Public NotInheritable Class FlagComparer
        ''' <summary>
        ''' Compares the two values by VB equality rules; with textCompare True, "abc" equals "ABC".
        ''' </summary>
        Public Shared Function CompareEqual(a, b, textCompare)
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(a, b, CBool(textCompare))
        End Function
    End Class
End Namespace
