Namespace Global.App
    Public NotInheritable Class DialogTitleSetter
        Public Shared Sub SetTitle(dialog As Object, title As Object)
            ' Text shown in the dialog's title bar.
            dialog.Title = title
        End Sub
    End Class
End Namespace
