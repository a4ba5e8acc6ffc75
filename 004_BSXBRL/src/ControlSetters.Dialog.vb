Partial Module ControlSetters
    ''' <summary>A file dialog is no control and takes no tool tip.</summary>
    Public Sub SetToolTips(ByVal dialog As CommonDialog, ByVal text As String)
    End Sub
End Module
