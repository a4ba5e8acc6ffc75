Namespace Global.App
    Public NotInheritable Class ControlHeightSetter
        Public Shared Sub SetHeight(control As Object, height As Object)
            ' Sets Height; height is converted to the property's type at run time.
            control.Height = height
        End Sub
    End Class
End Namespace
