Namespace Global.App
    Public NotInheritable Class CellStyleGetter
        ''' <summary>
        ''' Reads the Style member of the passed cell.
        ''' </summary>
        Public Shared Function GetStyle(cell As Object) As Object
            Return cell.Style
        End Function
    End Class
End Namespace
