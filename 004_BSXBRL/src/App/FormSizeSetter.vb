Namespace Global.App
    Public NotInheritable Class FormSizeSetter
        ''' <summary>
        ''' Both methods set ClientSize, which is the area inside the borders and title bar, not the
        ''' outer Size.
        ''' </summary>
        Public Shared Sub Apply(form, size)
            form.ClientSize = size
        End Sub
        Public Shared Sub SetClientSize(form, size)
            form.ClientSize = size
        End Sub
    End Class
End Namespace
