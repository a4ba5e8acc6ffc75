Partial Class Frm_Detailsofsharecapital
    Inherits System.Windows.Forms.Form

End Class
