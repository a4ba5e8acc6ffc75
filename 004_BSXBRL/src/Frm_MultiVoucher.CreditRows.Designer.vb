Partial Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Debit12 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc12 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit11 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc11 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Credit04 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit03 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit02 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit01 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Credit18 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit16 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit17 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit15 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit14 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit13 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit12 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit11 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit10 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit09 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit08 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit07 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit06 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Credit05 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents cmb_CrorDr18 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr17 As WebControl.WebCombo
End Class
