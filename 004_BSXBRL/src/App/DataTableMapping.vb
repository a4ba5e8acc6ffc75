Imports System.Runtime.CompilerServices
Namespace Global.App
    ''' <summary>DataTable.ToList: one T per row, each property set from the column of its name.</summary>
    Public Module DataTableMapping
        ''' <summary>
        ''' Builds one new T per row in row order. Only properties that share a column's name are
        ''' filled. Properties with no such column, or with DBNull in it, keep T's defaults.
        ''' </summary>
        <Extension()>
        Public Function ToList(Of T As New)(ByVal table As DataTable) As List(Of T)
            Dim items As New List(Of T)
            For Each row As DataRow In table.Rows
                Dim item As New T
                For Each prop As Reflection.PropertyInfo In GetType(T).GetProperties()
                    ' The cell value goes through Convert.ChangeType to the property's type, so a
                    ' Decimal 12.00 becomes 12.0 for a Double property. Each matching property
                    ' needs a setter. A value ChangeType cannot convert throws and ends the whole
                    ' mapping.
                    If table.Columns.Contains(prop.Name) AndAlso Not IsDBNull(row(prop.Name)) Then prop.SetValue(item, Convert.ChangeType(row(prop.Name), prop.PropertyType))
                Next
                items.Add(item)
            Next
            Return items
        End Function
    End Module
End Namespace
