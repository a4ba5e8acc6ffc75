Namespace Global.App
    Public NotInheritable Class ToolTipActiveSetter
        ''' <summary>
        ''' False stops the tooltip from showing for every control it serves but keeps their texts;
        ''' SetActive and Apply are identical.
        ''' </summary>
        Public Shared Sub SetFlag(toolTip As Object, active As Boolean)
            toolTip.Active = active
        End Sub
        Public Shared Sub SetActive(toolTip As Object, active As Boolean)
            toolTip.Active = active
        End Sub
        Public Shared Sub Apply(toolTip As Object, active As Boolean)
            toolTip.Active = active
        End Sub
    End Class
End Namespace
