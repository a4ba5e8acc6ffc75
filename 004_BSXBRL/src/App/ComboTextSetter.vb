Namespace Global.App
    Public NotInheritable Class ComboTextSetter
        ''' <summary>
        ''' Sets Text through late binding.
        ''' </summary>
        Public Shared Sub SetText(combo As Object, text As Object)
            combo.Text = text
        End Sub
        ''' <summary>
        ''' Assigns SelectedValue rather than Text, unlike SetText above.
        ''' </summary>
        Public Shared Sub SelectValue(combo As Object, value As Object)
            combo.SelectedValue = value
        End Sub
    End Class
End Namespace
