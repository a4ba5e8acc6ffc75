''' <summary>
''' Form class with no code of its own, opened as a maximized HTML preview.
''' </summary>
Public Class frm_HTML

End Class
