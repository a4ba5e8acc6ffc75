''' <summary>
''' Main window whose button opens a file picker that starts in C:\temp and lists all files; errors
''' from the dialog are ignored.
''' </summary>
Public Class MainForm
    Shared wdApp As Word.Application
    Private Sub WebButton1_Click(sender As Object, e As EventArgs) Handles WebButton1.Click
        Try
            Dim opf As OpenFileDialog = New OpenFileDialog()
            opf.InitialDirectory = "C:\temp"
            opf.Filter = "All Files|*.*"
            If opf.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim selectedFile As String = opf.FileName
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
