Namespace Global.App
    Public NotInheritable Class ToolTipShower
        Public Shared Sub Show(toolTip As Object, text As Object, window As Object, location As Object)
            ' The location is relative to the window's client area, and no duration is given.
            toolTip.Show(text, window, location)
        End Sub
    End Class
End Namespace
