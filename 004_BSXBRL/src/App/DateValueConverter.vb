Namespace Global.App
    Public NotInheritable Class DateValueConverter
        Public Shared Function ToDate(value As Object) As Date
            ' Text is parsed by the current culture. Text that cannot be parsed throws
            ' InvalidCastException.
            Return CDate(value)
        End Function
    End Class
End Namespace
