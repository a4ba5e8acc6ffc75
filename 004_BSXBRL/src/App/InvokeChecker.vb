Namespace Global.App
    Public NotInheritable Class InvokeChecker
        ''' <summary>
        ''' All three methods return the same flag. It is True when the caller is not on the thread
        ''' that created the control's handle, so UI updates must go through Invoke.
        ''' </summary>
        Public Shared Function IsInvokeRequired(control) As Boolean
            Return control.InvokeRequired
        End Function
        Public Shared Function InvokeRequired(control) As Boolean
            Return control.InvokeRequired
        End Function
        Public Shared Function IsRequired(control) As Boolean
            Return control.InvokeRequired
        End Function
    End Class
End Namespace
