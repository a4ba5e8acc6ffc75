Namespace Global.App
    Public NotInheritable Class ComboStyleSetter
        ''' <summary>
        ''' Sets DropDownStyle by late binding, and style is converted to the property's type at run
        ''' time. SetStyle and Apply are identical.
        ''' </summary>
        Public Shared Sub SetDropDownStyle(combo, style)
            combo.DropDownStyle = style
        End Sub
        Public Shared Sub SetStyle(combo, style)
            combo.DropDownStyle = style
        End Sub
        Public Shared Sub Apply(combo, style)
            combo.DropDownStyle = style
        End Sub
    End Class
End Namespace
