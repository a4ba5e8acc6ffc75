Namespace Global.App
    Public NotInheritable Class InstanceHolder177
        Public Shared Function GetPosition(e)
            Return e.CellPosition
        End Function
    End Class
End Namespace
