Namespace Global.App
    Public NotInheritable Class ControlBeginInvoker
        Public Shared Function BeginInvoke(control As Control, method As [Delegate], argument As Object) As IAsyncResult
            ' Queues method on the control's UI thread and returns at once; argument is passed as
            ' the delegate's single parameter.
            Return control.BeginInvoke(method, New Object() {argument})
        End Function
    End Class
End Namespace
