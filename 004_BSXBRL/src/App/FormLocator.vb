Namespace Global.App
    ''' <summary>The open form an instance stands for: the form itself, or the form that holds the control.</summary>
    Public NotInheritable Class FormLocator
        Public Shared Function GetForm(ByVal instance As Object) As Form
            If TypeOf instance Is Form Then Return CType(instance, Form)
            If TypeOf instance Is Control Then Return CType(instance, Control).FindForm()
            Return Nothing
        End Function
    End Class
End Namespace
