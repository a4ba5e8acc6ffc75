Namespace Global.App
    Partial Module SessionState
        ''' <summary>
        ''' Takes every open form that can focus a node by id (FocusNode, as the tagging forms have) to
        ''' the node of the id chosen in the element search.
        ''' </summary>
        Public Sub SelectNode(ByVal id As Integer)
            For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                Dim focus As Reflection.MethodInfo = frm.GetType().GetMethod("FocusNode", {GetType(Integer)})
                If focus IsNot Nothing Then focus.Invoke(frm, New Object() {id})
            Next
        End Sub
    End Module
End Namespace
