Namespace Global.App
    Public NotInheritable Class CellArgsReader
        ''' <summary>
        ''' Pulls the Cell property off an event-arguments object at run time.
        ''' </summary>
        Public Shared Function GetCell(e)
            Return e.Cell
        End Function
    End Class
End Namespace
