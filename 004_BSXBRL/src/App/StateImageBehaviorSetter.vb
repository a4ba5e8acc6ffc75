Namespace Global.App
    ''' <summary>
    ''' Sets the list view's UseCompatibleStateImageBehavior flag to the given value through late
    ''' binding.
    ''' </summary>
    Public NotInheritable Class StateImageBehaviorSetter
        Public Shared Sub SetFlag(listView As Object, value As Boolean)
            listView.UseCompatibleStateImageBehavior = value
        End Sub
    End Class
End Namespace
