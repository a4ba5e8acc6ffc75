''' <summary>The field reader for a plain row, as the properties form reads th_MDL rows.</summary>
Partial Public NotInheritable Class mdl
    Public Shared Function GetValueFromView(ByVal row As DataRow, ByVal column As String) As Object
        Return row(column)
    End Function
End Class
