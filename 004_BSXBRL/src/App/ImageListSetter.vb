Namespace Global.App
    Public NotInheritable Class ImageListSetter
        Public Shared Sub Apply(editor, images)
            ' Assigns the image list the editor's toolbar takes its button images from.
            editor.ToolBarImageList = images
        End Sub
    End Class
End Namespace
