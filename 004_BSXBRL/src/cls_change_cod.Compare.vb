Partial Public NotInheritable Class cls_change_cod
    ''' <summary>Frm_Excel.21.vb: True when the field's text is the given text ("1", "DEI_Mapping_No").</summary>
    Public Shared Function cls_change_bol(ByVal value As Object, ByVal trueText As String) As Boolean
        Return cls_change_str(value) = trueText
    End Function
End Class
