Namespace Global.App
    Public NotInheritable Class NumberConverter
        Public Shared Function Format(o) As Double
            ' Format only converts to Double; CDbl throws for non-numeric text.
            Return CDbl(o)
        End Function
    End Class
End Namespace
