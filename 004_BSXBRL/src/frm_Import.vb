''' <summary>
''' The import window the main menu opens. Its designer and code are not in the source: it opens
''' empty.
''' </summary>
Public Class frm_Import
    Inherits Form

    Public Sub SendOption()
        Text = "Import"
    End Sub
End Class

''' <summary>
''' The utilities window the main menu opens. Its designer and code are not in the source: it opens
''' empty.
''' </summary>
Public Class frm_Utill
    Inherits Form
End Class
