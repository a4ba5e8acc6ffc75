Namespace WebControl
    Public Class WebLable
        Inherits Label
    End Class
    Public Class WebCheckBox
        Inherits CheckBox
    End Class
    Public Class WebDateTimePicker
        Inherits DateTimePicker
    End Class
    Public Class WebRadiobutton
        Inherits RadioButton
    End Class
    Public Class WebTabControl
        Inherits TabControl
    End Class
End Namespace

Namespace WebControl
    Public Module WebControlModule
        ''' <summary>Collapses (or, with expand, expands) every top-level node of a tree grid.</summary>
        Public Sub collapse_treegrid(ByVal grid As Object, ByVal expand As Boolean)
            For Each node As Object In grid.Nodes
                If expand Then node.Expand() Else node.Collapse()
            Next
        End Sub
    End Module
End Namespace
