Namespace Global.App
    Public NotInheritable Class SingletonHolder448
        Public Shared Function ToHandle(handle As Object) As IntPtr
            Return New IntPtr(CLng(handle))
        End Function
        Public Shared Function ToWindowHandle(handle As Object) As IntPtr
            Return New IntPtr(CLng(handle))
        End Function
    End Class
End Namespace
