''' <summary>
''' Reads one element's row for the properties form: a filtered view of a table and its fields as text.
''' </summary>
Public NotInheritable Class mdl
    Public Shared Function GetView(ByVal table As DataTable, ByVal filter As String) As DataView
        Return New DataView(table, filter, "", DataViewRowState.CurrentRows)
    End Function

    Public Shared Function BuildFilterString(ByVal codedColumn As String, ByVal value As String) As String
        Return mdl_crypt.Decrypt(codedColumn) & " = " & Trim(value)
    End Function

    Public Shared Function GetValueFromView(ByVal view As DataRowView, ByVal column As String) As Object
        Return view(column)
    End Function

    Public Shared Function ConvertStr(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

    Public Class mdlPublic
        Public Shared Sub WebCombo_set(ByVal combo As Object, ByVal index As Integer)
            combo.SelectedIndex = index
        End Sub
    End Class
End Class
