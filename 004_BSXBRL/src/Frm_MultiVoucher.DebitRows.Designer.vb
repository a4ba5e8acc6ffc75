Partial Class Frm_MultiVoucher
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Debit10 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc10 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit09 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc09 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit08 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc08 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit07 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc07 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents cmb_CrorDr10 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr09 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr08 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr07 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr06 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr05 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr04 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr03 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr02 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr01 As WebControl.WebCombo
    Friend WithEvents lblmessage As System.Windows.Forms.Label
    Friend WithEvents cmb_CrorDr15 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr14 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr13 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr12 As WebControl.WebCombo
    Friend WithEvents cmb_CrorDr11 As WebControl.WebCombo
    Friend WithEvents txt_Debit15 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc15 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit14 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc14 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_Debit13 As Microsoft.Web.WebUtil.WebTextBox
    Friend WithEvents txt_CrorDbAcc13 As Microsoft.Web.WebUtil.WebTextBox
End Class
