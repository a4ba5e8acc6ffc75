Namespace Global.App
    Public NotInheritable Class FileNameReader
        ''' <summary>
        ''' Returns the dialog's FileName late-bound, after the user has chosen a file.
        ''' </summary>
        Public Shared Function GetFileName(dialog) As String
            Return dialog.FileName
        End Function
    End Class
End Namespace
