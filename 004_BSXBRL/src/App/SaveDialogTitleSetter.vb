Namespace Global.App
    Public NotInheritable Class SaveDialogTitleSetter
        ''' <summary>
        ''' Sets the Title of whatever dialog object is passed, at run time.
        ''' </summary>
        Public Shared Sub SetDialogText(dialog As Object, title As Object)
            dialog.Title = title
        End Sub
    End Class
End Namespace
