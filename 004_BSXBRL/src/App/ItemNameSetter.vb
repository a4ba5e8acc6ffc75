Namespace Global.App
    Public NotInheritable Class ItemNameSetter
        ''' <summary>
        ''' Apply and SetName are identical.
        ''' </summary>
        Public Shared Sub Apply(item, name)
            item.Name = name
        End Sub
        Public Shared Sub SetName(item, name)
            item.Name = name
        End Sub
    End Class
End Namespace
