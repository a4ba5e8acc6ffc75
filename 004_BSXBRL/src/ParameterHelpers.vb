''' <summary>
''' Command parameters, data-set tables, row filters and null values as the forms use them.
''' </summary>
Public Module ParameterHelpers

    ''' <summary>Adds a text parameter with its value to the command.</summary>
    Public Sub AddAscParam(ByVal command As OleDbCommand, ByVal name As String, ByVal value As Object)
        command.Parameters.Add(name, OleDbType.VarChar).Value = If(value, DBNull.Value)
    End Sub

    ''' <summary>Adds a parameter of the given type with its value to the command.</summary>
    Public Sub AddParam(ByVal command As OleDbCommand, ByVal name As String, ByVal type As OleDbType, ByVal value As Object)
        command.Parameters.Add(name, type).Value = If(value, DBNull.Value)
    End Sub

    ''' <summary>Adds a ready parameter to the command and hands it back.</summary>
    Public Function AddNewParameter(ByVal command As OleDbCommand, ByVal parameter As OleDbParameter) As OleDbParameter
        Return command.Parameters.Add(parameter)
    End Function

    Public Sub ChangeParameterDirection(ByVal parameter As OleDbParameter, ByVal direction As ParameterDirection)
        parameter.Direction = direction
    End Sub

    ''' <summary>True when the data set holds a table of that name.</summary>
    Public Function ChildTableExist(ByVal ds As DataSet, ByVal tableName As String) As Boolean
        Return ds IsNot Nothing AndAlso ds.Tables.Contains(tableName)
    End Function

    ''' <summary>Adds the table to the data set; a table that belongs to another set is added as a copy.</summary>
    Public Sub AddTableToDataSet(ByVal ds As DataSet, ByVal table As DataTable)
        If table.DataSet Is Nothing Then ds.Tables.Add(table) Else ds.Tables.Add(table.Copy())
    End Sub

    Public Function BuildFilter(ByVal first As Object, ByVal second As Object) As Object
        Return FilterBuilder.BuildFilter(first, second)
    End Function

    ''' <summary>Joins column/value pairs into a row filter: col1='val1' AND col2='val2' ...</summary>
    Public Function BuildMultipleCriteria(ByVal ParamArray columnsAndValues() As String) As String
        Dim parts As New List(Of String)
        For i As Integer = 0 To columnsAndValues.Length - 2 Step 2
            parts.Add(columnsAndValues(i) & "='" & Replace(columnsAndValues(i + 1), "'", "''") & "'")
        Next
        Return String.Join(" AND ", parts)
    End Function

    ''' <summary>The value as text; Nothing and DBNull give "".</summary>
    Public Function CheckNull(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function
End Module
