Namespace Global.App
    Public NotInheritable Class ButtonImageAssigner
        Public Shared Sub SetImage(button, image)
            ' Late-bound Image assignment; passing Nothing removes any existing image from the
            ' button.
            button.Image = image
        End Sub
    End Class
End Namespace
