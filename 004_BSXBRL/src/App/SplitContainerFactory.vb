Namespace Global.App
    ''' <summary>
    ''' Returns a new SplitContainer with default settings on every call.
    ''' </summary>
    Public NotInheritable Class SplitContainerFactory
        Public Shared Function Create() As SplitContainer
            Return New SplitContainer()
        End Function
    End Class
End Namespace
