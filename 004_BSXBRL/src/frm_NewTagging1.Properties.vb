''' <summary>The element data set Frm_Property reads for this form's elements; no piece declares it.</summary>
Partial Public Class frm_NewTagging1
    Public ds As DataSet
End Class
