Namespace Global.App
    Public NotInheritable Class DatePickerFormatSetter
        Public Shared Sub Apply(picker, format)
            ' Expects a DateTimePickerFormat value, for example Custom together with a
            ' CustomFormat.
            picker.Format = format
        End Sub
    End Class
End Namespace
