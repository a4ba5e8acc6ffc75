Namespace Global.App
    Public NotInheritable Class DefaultCellStyleReader
        Public Shared Function GetDefaultCellStyle(node As Object) As Object
            ' Late-bound read of the style object, returned as Object.
            Return node.DefaultCellStyle
        End Function
    End Class
End Namespace
