Namespace Global.App
    Public NotInheritable Class TextActionHelper
        ''' <summary>
        ''' Show and ShowText both put the text in a message box and block until it closes.
        ''' </summary>
        Public Shared Sub Show(text As Object)
            MessageBox.Show(CStr(text))
        End Sub
        ''' <summary>
        ''' Clipboard.SetText throws on Nothing or empty text, and SetText below makes the same
        ''' call.
        ''' </summary>
        Public Shared Sub CopyText(text As Object)
            Clipboard.SetText(CStr(text))
        End Sub
        Public Shared Sub Open(target As Object)
            Process.Start(CStr(target))
        End Sub
        Public Shared Sub SetText(text As Object)
            Clipboard.SetText(CStr(text))
        End Sub
        Public Shared Sub ShowText(text As Object)
            MessageBox.Show(CStr(text))
        End Sub
    End Class
End Namespace
