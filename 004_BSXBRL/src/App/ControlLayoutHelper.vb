Namespace Global.App
    Public NotInheritable Class ControlLayoutHelper
        Public Shared Sub Suspend(control)
            ' Suspends layout until a matching resume. Calls nest, so each suspend needs its own
            ' resume, for example through ControlLayoutResumer. The three other methods are
            ' identical.
            control.SuspendLayout()
        End Sub
        Public Shared Sub SuspendControlLayout(control)
            control.SuspendLayout()
        End Sub
        Public Shared Sub SuspendForm(control)
            control.SuspendLayout()
        End Sub
        Public Shared Sub SuspendFormLayout(control)
            control.SuspendLayout()
        End Sub
    End Class
End Namespace
