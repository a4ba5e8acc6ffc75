''' <summary>Frm_Excel.21.vb: a field's value as text, name, flag or number; an empty field gives the empty value.</summary>
Public NotInheritable Class cls_change_cod
    Public Shared Function cls_change_str(ByVal value As Object) As String
        Return CommonFunctions.CheckNullStr(value)
    End Function
    Public Shared Function cls_change_name(ByVal value As Object) As String
        Return cleanstg(value)
    End Function
    Public Shared Function cls_change_bol(ByVal value As Object) As Boolean
        Return ConvertToBoolean(value)
    End Function
    Public Shared Function cls_change_int(ByVal value As Object) As Integer
        Return CommonFunctions.CheckNullInt32(value)
    End Function
End Class
