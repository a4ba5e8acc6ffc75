Namespace Global.App
    Public NotInheritable Class MdiChildrenReader
        Public Shared Function GetForms(form As Form) As Form()
            ' Returns an array of the current child forms, which later opens or closes do not
            ' update.
            Return form.MdiChildren
        End Function
    End Class
End Namespace
