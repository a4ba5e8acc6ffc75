Namespace Global.App
    Public NotInheritable Class SingletonHolder284
        Public Shared Sub xhd(picker As Object, value As Object)
            picker.Value = value
        End Sub
    End Class
End Namespace
