Namespace Global.App
    ''' <summary>
    ''' SetSize and Apply are identical: each assigns the size to the control's Size property
    ''' through late binding.
    ''' </summary>
    Public NotInheritable Class SizeSetter
        Public Shared Sub SetSize(control As Object, size As Object)
            control.Size = size
        End Sub
        Public Shared Sub Apply(control As Object, size As Object)
            control.Size = size
        End Sub
    End Class
End Namespace
