Namespace Global.App
    Public NotInheritable Class ProcessFactory
        Public Shared Function Create() As Process
            ' Returns an unstarted process; set its StartInfo before starting it.
            Return New Process()
        End Function
    End Class
End Namespace
