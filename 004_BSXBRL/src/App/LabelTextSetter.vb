Namespace Global.App
    Public NotInheritable Class LabelTextSetter
        ''' <summary>
        ''' SetText and Apply are identical. Each assigns Text by late binding on any control.
        ''' </summary>
        Public Shared Sub SetText(control, text)
            control.Text = text
        End Sub
        Public Shared Sub Apply(control, text)
            control.Text = text
        End Sub
    End Class
End Namespace
