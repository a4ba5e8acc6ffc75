Namespace Global.App
    Public NotInheritable Class ToolTipBalloonSetter
        ''' <summary>
        ''' True draws the tip as a speech balloon instead of a rectangle, and SetFlag is identical.
        ''' </summary>
        Public Shared Sub SetBalloon(toolTip As Object, value As Boolean)
            toolTip.IsBalloon = value
        End Sub
        Public Shared Sub SetFlag(toolTip As Object, value As Boolean)
            toolTip.IsBalloon = value
        End Sub
    End Class
End Namespace
