Namespace Global.App
    Public NotInheritable Class WindowStateReader
        Public Shared Function GetWindowState(form As Object) As FormWindowState
            ' Returns Normal, Minimized or Maximized, converted from the late-bound value.
            Return form.WindowState
        End Function
    End Class
End Namespace
