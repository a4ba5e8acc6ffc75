Namespace Global.App
    Public NotInheritable Class SharedInstanceType001
        Public Shared Function GetColumnWidth(column As Object) As Integer
            Return column.Width
        End Function
        Public Shared Function GetWidth(column As Object) As Integer
            Return column.Width
        End Function
    End Class
End Namespace
