Namespace Global.App
    Public NotInheritable Class WindowHandleConverter
        Public Shared Function ToHandle(handle As Object) As IntPtr
            ' Converts with CLng and then IntPtr, so a value beyond Int32 range throws
            ' OverflowException in a 32-bit process; ToWindowHandle is identical.
            Return New IntPtr(CLng(handle))
        End Function
        Public Shared Function ToWindowHandle(handle As Object) As IntPtr
            Return New IntPtr(CLng(handle))
        End Function
    End Class
End Namespace
