Namespace Global.App
    Public NotInheritable Class CellEventHelper
        ''' <summary>
        ''' Reads ColumnIndex from event arguments and converts it to Integer.
        ''' </summary>
        Public Shared Function GetColumnIndex(e) As Integer
            Return e.ColumnIndex
        End Function
    End Class
End Namespace
