Partial Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    Public WithEvents cmb_LvlOfRounding As WebControl.WebCombo
End Class
