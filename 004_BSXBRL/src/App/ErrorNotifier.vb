Namespace Global.App
    Public NotInheritable Class ErrorNotifier
        ''' <summary>
        ''' Send and Notify both show the message, converted with CStr, in a modal box.
        ''' </summary>
        Public Shared Sub Send(message)
            MessageBox.Show(CStr(message))
        End Sub
        Public Shared Sub Notify(message)
            MessageBox.Show(CStr(message))
        End Sub
    End Class
End Namespace
