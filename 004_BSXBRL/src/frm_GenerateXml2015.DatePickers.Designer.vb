Partial Class frm_GenerateXml2015
    Inherits System.Windows.Forms.Form

    Public WithEvents WebCombo1 As WebControl.WebCombo
    Public WithEvents WebTextBox1 As Microsoft.Web.WebUtil.WebTextBox
    Public WithEvents dte_PMeetng As System.Windows.Forms.DateTimePicker
    Public WithEvents dte_PEnd As System.Windows.Forms.DateTimePicker
    Public WithEvents dte_PStart As System.Windows.Forms.DateTimePicker
    Public WithEvents dte_OEnd As System.Windows.Forms.DateTimePicker
    Public WithEvents dte_OStart As System.Windows.Forms.DateTimePicker
    Public WithEvents dte_CClosureEnd As System.Windows.Forms.DateTimePicker
    Public WithEvents dte_CClosureStart As System.Windows.Forms.DateTimePicker
    Public WithEvents dte_CEnd As System.Windows.Forms.DateTimePicker
    Public WithEvents dte_CStart As System.Windows.Forms.DateTimePicker
    Public WithEvents dte_CMeetng As System.Windows.Forms.DateTimePicker
    Friend WithEvents Chk_YrOfOp As CheckBox
    Friend WithEvents chk_srn As CheckBox
End Class
