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

        Public Sub EnableDisableControls(ByVal ctrl As Control, ByVal enabled As Boolean)
            WebControlCS.UtilHelper.setenable(ctrl, enabled)
        End Sub

        ''' <summary>With on, the box only shows the value chosen for it (a combo keeps its item, a text box is read-only).</summary>
        Public Sub ComboMode(ByVal ctrl As Control, ByVal [on] As Boolean)
            If TypeOf ctrl Is WebCombo Then CType(ctrl, WebCombo).IsReadOnly = [on] Else WebControlCS.UtilHelper.setreadonly(ctrl, [on])
        End Sub

        ''' <summary>A number as text (0 for an empty value).</summary>
        Public Function NumberText(ByVal value As Object) As String
            Return CStr(Val(If(value, 0)))
        End Function
    End Module
End Namespace
