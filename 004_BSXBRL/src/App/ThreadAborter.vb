Namespace Global.App
    Public NotInheritable Class ThreadAborter
        Public Shared Sub AbortThread(thread As Object)
            ' Abort raises ThreadAbortException inside the target thread, which unwinds through
            ' its Finally blocks.
            thread.Abort()
        End Sub
    End Class
End Namespace
