Namespace Global.App
    Public NotInheritable Class ToolTipIconSetter
        Public Shared Sub SetIcon(tip, icon)
            ' The assignment is late-bound, so icon must be a ToolTipIcon value such as Info or
            ' Warning.
            tip.ToolTipIcon = icon
        End Sub
    End Class
End Namespace
