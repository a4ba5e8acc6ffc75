Namespace Global.App
    Public NotInheritable Class ControlInitializer
        Public Shared Sub Apply(control)
            ' Starts batched initialization; pair each call with ControlInitFinisher.Apply on the
            ' same control.
            CType(control, System.ComponentModel.ISupportInitialize).BeginInit()
        End Sub
    End Class
End Namespace
