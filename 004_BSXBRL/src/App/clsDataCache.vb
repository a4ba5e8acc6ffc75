Namespace Global.App
    Public NotInheritable Class clsDataCache
        ''' <summary>
        ''' A single shared DataSet, created once. Every objectDataCache call returns this same
        ''' instance.
        ''' </summary>
        Private Shared ReadOnly _data As New DataSet()
        Public Shared Function objectDataCache() As DataSet
            Return _data
        End Function
    End Class
End Namespace
