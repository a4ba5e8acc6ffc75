Namespace Global.App
    Public NotInheritable Class SharedInstance09
        Public Shared Sub Apply(textBox As Object, maxLength As Object)
            textBox.MaxLength = maxLength
        End Sub
    End Class
End Namespace
