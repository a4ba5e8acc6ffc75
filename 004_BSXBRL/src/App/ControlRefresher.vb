Namespace Global.App
    Public NotInheritable Class ControlRefresher
        Public Shared Sub Apply(control)
            ' Only resumes layout, without running a layout pass; it pairs with an earlier
            ' SuspendLayout.
            control.ResumeLayout(False)
        End Sub
        Public Shared Sub PerformLayout(control)
            ' Forces an immediate layout pass.
            control.PerformLayout()
        End Sub
    End Class
End Namespace
