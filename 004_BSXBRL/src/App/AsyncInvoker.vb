Namespace Global.App
    Public NotInheritable Class AsyncInvoker
        ''' <summary>
        ''' All three methods queue the method onto the control's UI thread through BeginInvoke and
        ''' return at once. Pass the returned IAsyncResult to EndInvoke to wait for or collect a
        ''' result. A Windows Forms control needs its handle created first.
        ''' </summary>
        Public Shared Function BeginInvoke(control, method) As IAsyncResult
            Return control.BeginInvoke(method)
        End Function
        Public Shared Function BeginInvokeDelegate(control, method) As IAsyncResult
            Return control.BeginInvoke(method)
        End Function
        Public Shared Function Start(control, method) As IAsyncResult
            Return control.BeginInvoke(method)
        End Function
    End Class
End Namespace
