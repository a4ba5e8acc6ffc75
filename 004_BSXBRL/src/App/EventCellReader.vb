Namespace Global.App
    Public NotInheritable Class EventCellReader
        ''' <summary>
        ''' Returns the event argument's Cell member late-bound, without converting it.
        ''' </summary>
        Public Shared Function GetCell(e As Object) As Object
            Return e.Cell
        End Function
    End Class
End Namespace
