Namespace Global.App
    Public NotInheritable Class TextBoxAlignSetter
        ''' <summary>
        ''' Sets TextAlign late-bound to Left, Right or Center, and Apply below is identical.
        ''' </summary>
        Public Shared Sub SetTextAlign(textBox As Object, alignment As HorizontalAlignment)
            textBox.TextAlign = alignment
        End Sub
        Public Shared Sub Apply(textBox As Object, alignment As HorizontalAlignment)
            textBox.TextAlign = alignment
        End Sub
    End Class
End Namespace
