Namespace Global.App
    Public NotInheritable Class MaximumSizeSetter
        Public Shared Sub Apply(control, size)
            ' A dimension of 0 leaves that direction unlimited.
            control.MaximumSize = size
        End Sub
    End Class
End Namespace
