Namespace Global.App
    Public NotInheritable Class TextBoxReadOnlySetter
        ''' <summary>
        ''' True blocks typing while the text stays selectable, and SetFlag does exactly the same.
        ''' </summary>
        Public Shared Sub SetReadOnly(textBox As Object, value As Boolean)
            textBox.ReadOnly = value
        End Sub
        Public Shared Sub SetFlag(textBox As Object, value As Boolean)
            textBox.ReadOnly = value
        End Sub
    End Class
End Namespace
