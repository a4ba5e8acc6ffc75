''' <summary>
''' Message-box, tooltip and number/date formats the voucher forms share (Frm_MultiVoucher): the
''' buttons and icons of a message, and the patterns that build control names ("01") and dates
''' (yyyy, MM, "01").
''' </summary>
Public Module MessageDefaults
    Public ReadOnly gMessageCaption As String = Application.ProductName
    Public Const gbtnok As MessageBoxButtons = MessageBoxButtons.OK
    Public Const gyesno As MessageBoxButtons = MessageBoxButtons.YesNo
    Public Const gstop As MessageBoxIcon = MessageBoxIcon.Stop
    Public Const gQuestion As MessageBoxIcon = MessageBoxIcon.Question
    Public Const gExclamatoryIcon As ToolTipIcon = ToolTipIcon.Warning
    ' webtooltip.ShowToolTip's own default duration.
    Public Const gToolTipDuration As Integer = 2000
    Public Const GDateDayFormat As String = "00"
    Public Const GDateYearMonthFormat As String = "0000"
    Public Const gFirstDayOfMonth As String = "01"
    Public Const gAmountFormat As String = "0.00"
    Public Const gZero As String = "0"
    Public Const gZeroDot_Zero As Double = 0.0
    ' The second voucher mode (mode 0 is the first); the form never sets another value.
    Public Const gFalse2 As Integer = 2
    Public Const intZero As Integer = 0
    Public Const intOne As Integer = 1
    Public Const INT_DIV_ZERO As Integer = 0
End Module
