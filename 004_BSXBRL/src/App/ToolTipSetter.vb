Namespace Global.App
    Public NotInheritable Class ToolTipSetter
        ''' <summary>
        ''' One shared ToolTip serves every control, and each control keeps only its latest text.
        ''' </summary>
        Private Shared ReadOnly Tips As New ToolTip
        Public Shared Sub Apply(control, text)
            Tips.SetToolTip(control, text)
        End Sub
    End Class
End Namespace
