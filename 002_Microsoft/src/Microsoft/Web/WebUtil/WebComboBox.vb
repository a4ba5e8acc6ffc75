Namespace Microsoft.Web.WebUtil
    ''' <summary>ComboBox carrying a balloon tooltip, like WebTextBox.</summary>
    Public Class WebComboBox
        Inherits ComboBox

        Public Property BaloonToolTip As CBalloonToolTip = New CBalloonToolTip()
    End Class
End Namespace
