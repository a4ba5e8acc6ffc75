Namespace Global.App
    ''' <summary>
    ''' Invoke, InvokeDelegate and Run all call Control.Invoke. It runs the delegate on the thread
    ''' that owns the control's handle, blocks the caller until the delegate finishes, and returns
    ''' its result, so worker threads can use this to change UI state.
    ''' </summary>
    Public NotInheritable Class SyncInvoker
        Public Shared Function Invoke(control As Control, method As [Delegate]) As Object
            Return control.Invoke(method)
        End Function
        Public Shared Function InvokeDelegate(control As Control, method As [Delegate]) As Object
            Return control.Invoke(method)
        End Function
        Public Shared Function Run(control As Control, method As [Delegate]) As Object
            Return control.Invoke(method)
        End Function
    End Class
End Namespace
