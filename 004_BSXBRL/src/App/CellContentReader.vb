Namespace Global.App
    Public NotInheritable Class CellContentReader
        ''' <summary>
        ''' Returns the stored Value of the cell as Object.
        ''' </summary>
        Public Shared Function GetValue(cell As Object) As Object
            Return cell.Value
        End Function
        ''' <summary>
        ''' Reads DisplayText rather than Value; the result stays Object.
        ''' </summary>
        Public Shared Function DisplayTextOf(cell As Object) As Object
            Return cell.DisplayText
        End Function
    End Class
End Namespace
