Namespace Global.App
    Public NotInheritable Class ListFactory
        ''' <summary>
        ''' Each call returns a new, empty ArrayList despite the name.
        ''' </summary>
        Public Shared Function CreateStyle() As ArrayList
            Return New ArrayList()
        End Function
    End Class
End Namespace
