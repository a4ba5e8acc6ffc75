''' <summary>
''' Form whose close button stops the entire application immediately using End.
''' </summary>
Public Class frm_RegNetAvailable

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        End
    End Sub
End Class
