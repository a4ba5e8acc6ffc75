Partial Public Class frm_TagNotes
    ''' <summary>The autofill start row and columns, set from Frm_AutoFilDetaill.</summary>
    Public AfRw, AfCl As Integer
End Class
