Namespace Global.App
    Public NotInheritable Class ContainerFactory
        ''' <summary>
        ''' Creates a new empty component container; components added to it are disposed along with
        ''' it.
        ''' </summary>
        Public Shared Function Create() As System.ComponentModel.Container
            Return New System.ComponentModel.Container()
        End Function
    End Class
End Namespace
