Namespace Global.App
    Public NotInheritable Class DatePickerFactory
        Public Shared Function Create() As DateTimePicker
            ' A new picker that still needs to be placed in a parent's Controls.
            Return New DateTimePicker()
        End Function
    End Class
End Namespace
