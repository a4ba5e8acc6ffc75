Namespace Global.App
    Public NotInheritable Class TextBoxReader
        ''' <summary>
        ''' All three readers return box.Text as Object, since none declares a return type.
        ''' </summary>
        Public Shared Function ReadText(box)
            Return box.Text
        End Function
        Public Shared Function GetText(box)
            Return box.Text
        End Function
        Public Shared Function Read(box)
            Return box.Text
        End Function
    End Class
End Namespace
