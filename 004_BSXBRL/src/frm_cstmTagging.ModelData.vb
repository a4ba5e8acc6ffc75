''' <summary>
''' The tagging model data set Frm_Property reads. Declared in frm_cstmTagging.7.vb, which is not in
''' the build yet; this piece goes when that file comes in.
''' </summary>
Partial Public Class frm_cstmTagging
    Public mdl_ds As DataSet
End Class
