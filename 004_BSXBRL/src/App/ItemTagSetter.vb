Namespace Global.App
    Public NotInheritable Class ItemTagSetter
        ''' <summary>
        ''' Both methods overwrite any previous Tag. ItemKeyReader later reads this Tag back as the
        ''' key.
        ''' </summary>
        Public Shared Sub Apply(item, tag)
            item.Tag = tag
        End Sub
        Public Shared Sub SetTag(item, tag)
            item.Tag = tag
        End Sub
    End Class
End Namespace
