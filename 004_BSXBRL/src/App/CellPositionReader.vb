Namespace Global.App
    Public NotInheritable Class CellPositionReader
        ''' <summary>
        ''' Reads CellPosition from event arguments, returned as Object.
        ''' </summary>
        Public Shared Function GetPosition(e)
            Return e.CellPosition
        End Function
    End Class
End Namespace
