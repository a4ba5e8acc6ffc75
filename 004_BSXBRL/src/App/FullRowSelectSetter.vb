Namespace Global.App
    Public NotInheritable Class FullRowSelectSetter
        Public Shared Sub SetFlag(listView As Object, value As Boolean)
            ' Takes effect only in a ListView's Details view, where a click then selects the whole
            ' row.
            listView.FullRowSelect = value
        End Sub
    End Class
End Namespace
