Namespace Global.App
    Public NotInheritable Class ButtonImageSetter
        Public Shared Sub Apply(button, image)
            ' Apply makes the same Image assignment as ButtonImageAssigner.SetImage.
            button.Image = image
        End Sub
    End Class
End Namespace
