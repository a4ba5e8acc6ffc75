Namespace Global.App
    Public NotInheritable Class ToolTipBalloonToggler
        ''' <summary>
        ''' Makes the same IsBalloon assignment as ToolTipBalloonSetter, but late-bound on untyped
        ''' arguments; Apply and SetFlag are identical.
        ''' </summary>
        Public Shared Sub SetValue(tip, value)
            tip.IsBalloon = value
        End Sub
        Public Shared Sub Apply(tip, value)
            tip.IsBalloon = value
        End Sub
        Public Shared Sub SetFlag(tip, value)
            tip.IsBalloon = value
        End Sub
    End Class
End Namespace
