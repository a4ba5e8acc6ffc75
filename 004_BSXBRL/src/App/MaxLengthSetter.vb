Namespace Global.App
    Public NotInheritable Class MaxLengthSetter
        Public Shared Sub Apply(textBox As Object, maxLength As Object)
            ' The limit applies only to typed input, so text assigned in code is not cut. A value
            ' of 0 means no set limit.
            textBox.MaxLength = maxLength
        End Sub
    End Class
End Namespace
