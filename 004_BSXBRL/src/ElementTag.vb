''' <summary>frm_GenerateXmlNewCi: one dt_taxonomy row read as an element (DataTable.ToList).</summary>
Public Class ElementTag
    Public Property C_ElementName As String
    Public Property N_ElementId As String
End Class
