Namespace Global.App
    ''' <summary>
    ''' Apply, Process and Activate make the same run-time Activate call, so a caller may use any of
    ''' them.
    ''' </summary>
    Public NotInheritable Class RangeActivator
        Public Shared Sub Apply(range As Object)
            range.Activate()
        End Sub
        Public Shared Sub Process(range As Object)
            range.Activate()
        End Sub
        Public Shared Sub Activate(range As Object)
            range.Activate()
        End Sub
    End Class
End Namespace
