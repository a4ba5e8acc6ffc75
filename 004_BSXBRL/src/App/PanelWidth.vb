Namespace Global.App
    Public NotInheritable Class PanelWidth
        Public Shared Function GetWidth(control) As Integer
            ' Late-bound read of the control's Width.
            Return control.Width
        End Function
    End Class
End Namespace
