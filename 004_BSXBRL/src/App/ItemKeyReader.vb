Namespace Global.App
    Public NotInheritable Class ItemKeyReader
        Public Shared Function GetKey(item)
            ' The Tag is the key. It is Nothing when no tag was set.
            Return item.Tag
        End Function
    End Class
End Namespace
