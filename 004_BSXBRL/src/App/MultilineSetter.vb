Namespace Global.App
    Public NotInheritable Class MultilineSetter
        ''' <summary>
        ''' Sets Multiline by late binding on whatever object is passed.
        ''' </summary>
        Public Shared Sub SetMultiline(textBox As Object, value As Boolean)
            textBox.Multiline = value
        End Sub
    End Class
End Namespace
