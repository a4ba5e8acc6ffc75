Namespace Global.App
    Public NotInheritable Class DatePickerValueReader
        Public Shared Function GetValue(picker) As Date
            ' The picker's date and time; the time part is kept.
            Return picker.Value
        End Function
    End Class
End Namespace
