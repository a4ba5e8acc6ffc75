''' <summary>DataRow and filter helpers the forms call by bare name or through DTHelper and DataMangement.</summary>
Public Module RowFilters
    ''' <summary>Puts value into the row's column, or the column's default when value is null; hands back the row.</summary>
    Public Function DBNullToDefault(ByVal table As DataTable, ByVal row As DataRow, ByVal column As String, ByVal value As Object) As DataRow
        If value Is Nothing OrElse IsDBNull(value) Then
            row(column) = table.Columns(column).DefaultValue
        Else
            row(column) = value
        End If
        Return row
    End Function

    Public Function FilterDataRow(ByVal table As DataTable, ByVal filter As String) As DataRow()
        Return table.Select(filter)
    End Function

    ''' <summary>Doubles the single quotes so the text can stand inside a quoted filter value.</summary>
    Public Function EscapeQuotes(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Public Function HasNonEmptyValueM(ByVal cell As unvell.ReoGrid.Cell) As Boolean
        Return cell IsNot Nothing AndAlso cell.Data IsNot Nothing AndAlso CStr(cell.Data) <> ""
    End Function
End Module

Public NotInheritable Class DTHelper
    Public Shared Function CountRowsInTable(ByVal table As DataTable) As Integer
        Return table.Rows.Count
    End Function
End Class

Public NotInheritable Class DataMangement
    ''' <summary>True when the text holds an opening tag such as &lt;b&gt;.</summary>
    Public Shared Function BeginTagExists(ByVal text As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(text, "<[A-Za-z][^>]*>")
    End Function
End Class
