Namespace Global.App
    Public NotInheritable Class AnchorSetter
        ''' <summary>
        ''' Apply and SetAnchor do the same late-bound assignment of anchor to the control's Anchor
        ''' property.
        ''' </summary>
        Public Shared Sub Apply(control, anchor)
            control.Anchor = anchor
        End Sub
        Public Shared Sub SetAnchor(control, anchor)
            control.Anchor = anchor
        End Sub
    End Class
End Namespace
