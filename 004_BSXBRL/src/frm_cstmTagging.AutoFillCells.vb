Partial Public Class frm_cstmTagging
    ''' <summary>The autofill start row and columns, set from Frm_AutoFilDetaill.</summary>
    Public AfCl As Integer
End Class
