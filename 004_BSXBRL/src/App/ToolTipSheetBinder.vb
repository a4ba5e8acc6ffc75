Namespace Global.App
    Public NotInheritable Class ToolTipSheetBinder
        Public Shared Sub Bind(tip, control, text)
            ' Uses the ToolTip the caller passes in rather than ToolTipSetter's shared one.
            tip.SetToolTip(control, CStr(text))
        End Sub
    End Class
End Namespace
