Namespace Global.App
    Public NotInheritable Class WindowHandleProvider
        Public Shared Function GetHandle(control) As IntPtr
            ' Reading Handle creates the window if it does not exist yet.
            Return control.Handle
        End Function
    End Class
End Namespace
