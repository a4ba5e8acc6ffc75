Namespace Global.App
    Public NotInheritable Class ClipboardReader
        ''' <summary>
        ''' All three methods return Clipboard.GetText(), so GetData also reads text only; the
        ''' Windows Forms clipboard needs an STA thread.
        ''' </summary>
        Public Shared Function GetText() As String
            Return Clipboard.GetText()
        End Function
        Public Shared Function GetData() As String
            Return Clipboard.GetText()
        End Function
        Public Shared Function ReadText() As String
            Return Clipboard.GetText()
        End Function
    End Class
End Namespace
