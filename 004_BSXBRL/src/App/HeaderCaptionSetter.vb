Namespace Global.App
    Public NotInheritable Class HeaderCaptionSetter
        Public Shared Sub SetText(header As Object, text As Object)
            ' Sets the header's caption; the value is converted at run time.
            header.Text = text
        End Sub
    End Class
End Namespace
