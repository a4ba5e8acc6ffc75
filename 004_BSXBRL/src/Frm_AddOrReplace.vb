Imports App

''' <summary>
''' ThemeIndex is set to None when the form loads, so closing with the title-bar button leaves it at None.
''' </summary>
Public Class Frm_AddOrReplace
    Private Sub btn_Add_Click(sender As Object, e As EventArgs) Handles btn_Add.Click
        AppSettings.ThemeIndex = SaveOption.Add
        Me.Close()
    End Sub

    Private Sub btn_Replace_Click(sender As Object, e As EventArgs) Handles btn_Replace.Click
        AppSettings.ThemeIndex = SaveOption.Replace
        Me.Close()
    End Sub
    Private Sub frmSaveOption_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppSettings.ThemeIndex = SaveOption.None
    End Sub
    Private Sub frmSaveOption_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(False)
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        ' Writing None stops an earlier Add or Replace choice from being reused.
        AppSettings.ThemeIndex = SaveOption.None
        Me.Close()
    End Sub
End Class
