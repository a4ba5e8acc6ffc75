Namespace Global.App
    ''' <summary>
    ''' Both functions read cell.Data late-bound and return it as Object, unconverted, so callers
    ''' must cast it themselves.
    ''' </summary>
    Public NotInheritable Class GridCellDataReader
        Public Shared Function GetValue(cell As Object) As Object
            Return cell.Data
        End Function
        Public Shared Function GetData(cell As Object) As Object
            Return cell.Data
        End Function
    End Class
End Namespace
