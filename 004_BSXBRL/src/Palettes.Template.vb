''' <summary>CF: the notes spreadsheet template of the program folder, which frm_TagNotes copies to TEMP\IndMaster.xls.</summary>
Partial Public NotInheritable Class CF
    Public Shared ReadOnly Property GetMainTemplateFilePath As String
        Get
            Return IO.Path.Combine(Application.StartupPath, "IndMaster.xls")
        End Get
    End Property
End Class
