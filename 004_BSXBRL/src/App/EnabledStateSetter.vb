Namespace Global.App
    ''' <summary>
    ''' SetEnabled, SetFlag and Apply all set the control's Enabled. SetPanel1Collapsed is the odd
    ''' one out: it sets Panel1Collapsed on a split container, which hides its first panel while
    ''' collapsed is True.
    ''' </summary>
    Public NotInheritable Class EnabledStateSetter
        Public Shared Sub SetEnabled(control As Object, enabled As Boolean)
            control.Enabled = enabled
        End Sub
        Public Shared Sub SetPanel1Collapsed(splitContainer As Object, collapsed As Boolean)
            splitContainer.Panel1Collapsed = collapsed
        End Sub
        Public Shared Sub SetFlag(control As Object, enabled As Boolean)
            control.Enabled = enabled
        End Sub
        Public Shared Sub Apply(control As Object, enabled As Boolean)
            control.Enabled = enabled
        End Sub
    End Class
End Namespace
