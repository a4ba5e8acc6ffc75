Namespace Global.App
    Public NotInheritable Class InstanceHolder021
        Public Shared Sub Paste(range)
            range.Paste()
        End Sub
    End Class
End Namespace
