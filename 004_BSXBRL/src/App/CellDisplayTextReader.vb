Namespace Global.App
    Public NotInheritable Class CellDisplayTextReader
        ''' <summary>
        ''' GetDisplayText and GetText both read DisplayText and return it as Object.
        ''' </summary>
        Public Shared Function GetDisplayText(cell As Object) As Object
            Return cell.DisplayText
        End Function
        ''' <summary>
        ''' Reads Value, not DisplayText, unlike the other two methods here.
        ''' </summary>
        Public Shared Function ValueOf(cell As Object) As Object
            Return cell.Value
        End Function
        Public Shared Function GetText(cell As Object) As Object
            Return cell.DisplayText
        End Function
    End Class
End Namespace
