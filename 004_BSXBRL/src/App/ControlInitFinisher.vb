Namespace Global.App
    Public NotInheritable Class ControlInitFinisher
        Public Shared Sub Apply(control)
            ' Ends the batch that ControlInitializer started; the cast throws if control does not
            ' implement ISupportInitialize.
            CType(control, System.ComponentModel.ISupportInitialize).EndInit()
        End Sub
    End Class
End Namespace
