Namespace Global.App
    Public NotInheritable Class ComObjectPassThrough
        ''' <summary>
        ''' Track, Resolve and Wrap all return their argument as it is, and the class keeps no
        ''' state.
        ''' </summary>
        Public Shared Function Track(o)
            Return o
        End Function
        Public Shared Function Resolve(o)
            Return o
        End Function
        Public Shared Function Wrap(o)
            Return o
        End Function
    End Class
End Namespace
