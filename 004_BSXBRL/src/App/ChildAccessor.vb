Namespace Global.App
    Public NotInheritable Class ChildAccessor
        ''' <summary>
        ''' Returns the control's Controls collection of child controls.
        ''' </summary>
        Public Shared Function [Get](control)
            Return control.Controls
        End Function
    End Class
End Namespace
