Namespace Global.App
    Public NotInheritable Class ListViewFactory
        Public Shared Function CreateListView() As ListView
            ' Returns a new ListView with default settings each time.
            Return New ListView()
        End Function
    End Class
End Namespace
