''' <summary>
''' The text frm_ShowCtlr hands back to the report grid. Declared in Frm_ErrReport.vb, which is not in
''' the build yet; this piece goes when that file comes in.
''' </summary>
Partial Public Class Frm_ErrReport
    Public Shared Value_frmCtrl As String
End Class
