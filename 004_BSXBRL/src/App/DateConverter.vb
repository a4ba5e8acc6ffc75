Namespace Global.App
    Public NotInheritable Class DateConverter
        Public Shared Function GetValue(picker) As Date
            Return picker.Value
        End Function
    End Class
End Namespace
