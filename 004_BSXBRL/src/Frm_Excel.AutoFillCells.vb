Partial Public Class Frm_Excel
    ''' <summary>The autofill start row and columns, set from Frm_AutoFilDetaill.</summary>
    Public AfRw, AfCl, AfC2 As Integer
End Class
