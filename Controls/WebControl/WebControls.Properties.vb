' The designer properties the client's forms set on these controls (Frm_CompanyMas and the other masters).
Namespace WebControl
    Partial Public Class WebLable
        Public Property BasePath As String = ""
        Public Property BlinkColorChangeInterval As Single = 2
        Public Property BlinkFontColor As Color = Color.Red
        Public Property ConnectToListView As Boolean
        Public Property DefaultValue As String = ""
    End Class
    Partial Public Class WebCheckBox
        ''' <summary>The number of the caption's entry in the language table.</summary>
        Public Property Text_399 As Integer
        Public Property Value As Boolean
    End Class
    Partial Public Class WebRadiobutton
        Public Property Text_399 As Integer
        Public Property SavedValue As Boolean
        Public Property OptionValue1 As Boolean
        Public Property OnLeftRightMoveFocus As Boolean
    End Class
    Partial Public Class WebButton
        Public Property Text_399 As Integer
        Public Property OnDisableImage As Image
    End Class
End Namespace
