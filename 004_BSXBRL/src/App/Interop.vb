Namespace Global.App
    Public NotInheritable Class Interop
        Public Shared Function SetForegroundWindow(handle) As Integer
            ' Control.FromHandle finds only controls created in this process, and TryCast yields
            ' Nothing when that control is not a Form.
            Dim form As Form = TryCast(Control.FromHandle(CType(handle, IntPtr)), Form)
            ' Returns 0 for a handle that is not one of this process's forms, and 1 after
            ' activating the form.
            If form Is Nothing Then Return 0
            form.Activate()
            Return 1
        End Function
    End Class
End Namespace
