Namespace Global.App
    Public NotInheritable Class ComboColorSetter
        ''' <summary>
        ''' Assigns BackColor by late binding; color must convert to the property's type at run
        ''' time. SetBackColor is identical.
        ''' </summary>
        Public Shared Sub Apply(combo, color)
            combo.BackColor = color
        End Sub
        Public Shared Sub SetBackColor(combo, color)
            combo.BackColor = color
        End Sub
    End Class
End Namespace
