Namespace Global.App
    Public NotInheritable Class ToolTipPresenter
        ''' <summary>
        ''' Shows the text at x, y relative to the window's client area for duration milliseconds,
        ''' then hides it; Show below is identical.
        ''' </summary>
        Public Shared Sub ShowTip(toolTip As Object, text As Object, window As Object, x As Object, y As Object, duration As Object)
            toolTip.Show(text, window, x, y, duration)
        End Sub
        Public Shared Sub Show(toolTip As Object, text As Object, window As Object, x As Object, y As Object, duration As Object)
            toolTip.Show(text, window, x, y, duration)
        End Sub
    End Class
End Namespace
