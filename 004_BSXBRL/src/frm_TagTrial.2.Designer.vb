Partial Class frm_TagTrial
    Inherits System.Windows.Forms.Form

End Class
