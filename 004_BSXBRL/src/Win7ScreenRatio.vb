''' <summary>Frm_ImportPreviousYear.vb: keeps a form inside the working area of the screen it opens on.</summary>
Public Module ScreenFit
    Public Sub Win7ScreenRatio(ByVal frm As Form)
        Dim area As Rectangle = Screen.FromControl(frm).WorkingArea
        If frm.Width > area.Width Then frm.Width = area.Width
        If frm.Height > area.Height Then frm.Height = area.Height
    End Sub
End Module
