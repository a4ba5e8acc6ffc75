Public Class webtooltip
    Private ttip As ToolTip
    Public Sub ShowToolTip(ByRef control As Control, ByVal _TipTitle As String, ByVal _Message As String, _
                           Optional ByVal _Duration As Integer = 2000, Optional ByVal _TipIcon As ToolTipIcon = ToolTipIcon.Info)

        If ttip IsNot Nothing Then ttip.Dispose()
        ttip = New ToolTip
        ttip.ShowAlways = False
        ttip.ToolTipTitle = _TipTitle
        ttip.ToolTipIcon = _TipIcon
        ttip.AutoPopDelay = _Duration
        ttip.InitialDelay = 0
        ttip.Active = True
        ttip.IsBalloon = False


        ' Each call disposes the last ToolTip, builds a new one and shows it 25 pixels right of and
        ' below the control's top-left corner, for _Duration milliseconds.
        ttip.Show(_Message, control, 25, 25, _Duration)
    End Sub
End Class
