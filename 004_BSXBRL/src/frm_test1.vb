''' <summary>
''' Form that only calls InitializeComponent when constructed and adds nothing else.
''' </summary>
Public Class frm_test1

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
