Namespace Global.App
    Public NotInheritable Class CellStyleFactory
        ''' <summary>
        ''' Returns a fresh DataGridViewCellStyle on each call, so no two callers share one
        ''' instance.
        ''' </summary>
        Public Shared Function Create() As DataGridViewCellStyle
            Return New DataGridViewCellStyle()
        End Function
    End Class
End Namespace
