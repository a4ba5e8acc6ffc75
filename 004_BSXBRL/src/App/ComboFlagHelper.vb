Namespace Global.App
    Public NotInheritable Class ComboFlagHelper
        ''' <summary>
        ''' Sets FormattingEnabled by late binding, and value is converted to the property's type at
        ''' run time. Apply is identical.
        ''' </summary>
        Public Shared Sub SetFormattingEnabled(combo, value)
            combo.FormattingEnabled = value
        End Sub
        Public Shared Sub Apply(combo, value)
            combo.FormattingEnabled = value
        End Sub
    End Class
End Namespace
