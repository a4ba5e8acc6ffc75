Namespace Global.App
    ''' <summary>
    ''' SetShowAlways and SetFlag both set the tooltip's ShowAlways flag. On a WinForms ToolTip,
    ''' True shows tips even while the form is inactive.
    ''' </summary>
    Public NotInheritable Class ShowAlwaysSetter
        Public Shared Sub SetShowAlways(toolTip As Object, value As Boolean)
            toolTip.ShowAlways = value
        End Sub
        Public Shared Sub SetFlag(toolTip As Object, value As Boolean)
            toolTip.ShowAlways = value
        End Sub
    End Class
End Namespace
