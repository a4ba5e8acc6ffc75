''' <summary>Set by frm_AddTrailFootNote when it has saved a footnote for a node of this form.</summary>
Partial Public Class Frm_Excel
    Public FutNteFlg As Boolean
End Class
