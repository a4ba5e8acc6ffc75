Namespace Global.App
    Public NotInheritable Class CheckBoxStateSetter
        ''' <summary>
        ''' Sets the Checked state of the box.
        ''' </summary>
        Public Shared Sub SetChecked(checkBox As Object, value As Boolean)
            checkBox.Checked = value
        End Sub
        ''' <summary>
        ''' Sets Enabled, not Checked, though it shares this class.
        ''' </summary>
        Public Shared Sub SetEnabled(checkBox As Object, value As Boolean)
            checkBox.Enabled = value
        End Sub
    End Class
End Namespace
