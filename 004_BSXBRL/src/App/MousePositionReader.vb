Namespace Global.App
    Public NotInheritable Class MousePositionReader
        ''' <summary>
        ''' Reads the event argument's X coordinate by late binding.
        ''' </summary>
        Public Shared Function GetX(e As Object) As Object
            Return e.X
        End Function
        ''' <summary>
        ''' Cell is looked up by name, so any argument type exposing it works.
        ''' </summary>
        Public Shared Function GetCell(e As Object) As Object
            Return e.Cell
        End Function
    End Class
End Namespace
