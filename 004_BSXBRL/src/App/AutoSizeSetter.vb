Namespace Global.App
    Public NotInheritable Class AutoSizeSetter
        Public Shared Sub Apply(control, value)
            ' Late-bound AutoSize assignment; True lets the control size itself to its content.
            control.AutoSize = value
        End Sub
    End Class
End Namespace
