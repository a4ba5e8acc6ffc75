Namespace FormResizer
    ''' <summary>Scales a form laid out for one screen size to the screen it opens on.</summary>
    Public Class FormResizer
        ''' <summary>
        ''' Compares the screen's working area with the design size on each axis and only ever
        ''' shrinks the form. For example, with a 1024x768 design on a 1280x720 working area, sx is
        ''' 1.25 and sy is 0.9375, so the form is scaled by (1, 0.9375).
        ''' </summary>
        Public Sub ResizeForm(ByVal frm As Form, ByVal designWidth As Integer, ByVal designHeight As Integer)
            Dim area As Rectangle = Screen.FromControl(frm).WorkingArea
            Dim sx As Single = CSng(area.Width / designWidth), sy As Single = CSng(area.Height / designHeight)
            ' The form already fits on both axes, so it is left at its design size and never
            ' enlarged.
            If sx >= 1 AndAlso sy >= 1 Then Return
            ' Math.Min caps each factor at 1, so an axis that fits keeps its size while the other
            ' shrinks; Control.Scale also scales the form's child controls.
            frm.Scale(New SizeF(Math.Min(sx, 1), Math.Min(sy, 1)))
        End Sub
    End Class

    Public Enum ThemeType
        [Default]
        Standard
        Theem1
        Blue
        XPBlue
        BlueAdmin
        Office2010Blue
        Red
        Cream
        WebColor
        BSE
    End Enum

    ''' <summary>Colours a form and its controls in one of the suite's themes.</summary>
    Public Class SetTheem
        Public Sub ApplyTheme(ByVal frm As Control, ByVal theme As ThemeType)
            Dim back As Color
            Select Case theme
                Case ThemeType.Blue : back = Color.FromArgb(214, 227, 242)
                Case ThemeType.XPBlue : back = Color.FromArgb(196, 215, 245)
                Case ThemeType.BlueAdmin : back = Color.FromArgb(205, 222, 240)
                Case ThemeType.Office2010Blue : back = Color.FromArgb(223, 233, 245)
                Case ThemeType.Red : back = Color.FromArgb(250, 225, 225)
                Case ThemeType.Cream : back = Color.FromArgb(255, 250, 230)
                Case ThemeType.WebColor : back = Color.FromArgb(240, 245, 250)
                Case ThemeType.BSE : back = Color.FromArgb(232, 240, 232)
                Case ThemeType.Theem1 : back = Color.FromArgb(236, 233, 216)
                ' Default, Standard and any value not listed above fall here and get the system
                ' control colour.
                Case Else : back = SystemColors.Control
            End Select
            Paint(frm, back)
        End Sub

        ''' <summary>
        ''' Walks the whole control tree depth first. Only forms, panels, group boxes, tab pages and
        ''' labels are recoloured, but the children of every control are still visited.
        ''' </summary>
        Private Sub Paint(ByVal ctrl As Control, ByVal back As Color)
            If TypeOf ctrl Is Form OrElse TypeOf ctrl Is Panel OrElse TypeOf ctrl Is GroupBox OrElse TypeOf ctrl Is TabPage OrElse TypeOf ctrl Is Label Then
                ' A label whose background is Transparent keeps it, so it still shows its
                ' container's colour.
                If Not (TypeOf ctrl Is Label AndAlso ctrl.BackColor = Color.Transparent) Then ctrl.BackColor = back
            End If
            For Each child As Control In ctrl.Controls
                Paint(child, back)
            Next
        End Sub
    End Class
End Namespace
