Namespace Global.App
    ''' <summary>
    ''' SetTabIndex and Apply both set the control's TabIndex, which is its place in the keyboard
    ''' focus order.
    ''' </summary>
    Public NotInheritable Class TabIndexSetter
        Public Shared Sub SetTabIndex(control, index)
            control.TabIndex = index
        End Sub
        Public Shared Sub Apply(control, index)
            control.TabIndex = index
        End Sub
    End Class
End Namespace
