Namespace My
    ''' <summary>frm_TagNotes calls My.Application.DoEvents while its wait window shows.</summary>
    Partial Friend Class MyApplication
        Public Sub DoEvents()
            System.Windows.Forms.Application.DoEvents()
        End Sub
    End Class
End Namespace
