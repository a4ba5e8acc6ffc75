Namespace Global.App
    Public NotInheritable Class ComboTextAssigner
        ''' <summary>
        ''' Assigns Text at run time; text is an Object that the late binder converts to the
        ''' property's type. Apply and SelectText make the same assignment.
        ''' </summary>
        Public Shared Sub SetText(combo As Object, text As Object)
            combo.Text = text
        End Sub
        Public Shared Sub Apply(combo As Object, text As Object)
            combo.Text = text
        End Sub
        Public Shared Sub SelectText(combo As Object, text As Object)
            combo.Text = text
        End Sub
    End Class
End Namespace
