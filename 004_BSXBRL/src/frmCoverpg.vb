''' <summary>The cover page document's form; a footnote added on it sets its FutNteFlg.</summary>
Public Class frmCoverpg
    Inherits Form
    Public FutNteFlg As Boolean
End Class
