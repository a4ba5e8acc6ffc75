Namespace Global.App
    Public NotInheritable Class PickerValueSetter
        Public Shared Sub SetValue(picker As Object, value As Object)
            ' Sets the picker's Value by late binding.
            picker.Value = value
        End Sub
    End Class
End Namespace
