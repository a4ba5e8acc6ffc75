' When first shown, the form hides itself and starts a background worker, then closes once the
' worker completes; closing it, or releasing Escape, disposes it.
Imports System.Windows
Public Class Frm_OpacityPBar
    Public Shared FormType As String = ""
    Dim isLogin As Boolean = True

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Sub Frm_OpacityPBar_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Frm_OpacityPBar_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated

    End Sub

    Private Sub Frm_OpacityPBar_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(Boolean.Parse("True"))
    End Sub

    Private Sub Frm_OpacityPBar_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        ' Key code 27 is Keys.Escape, so releasing Escape disposes the form.
        If (e.KeyCode = 27) Then
            Me.Dispose(Boolean.Parse("True"))
        End If
    End Sub

    Private Sub Frm_OpacityPBar_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        ' The form is hidden before the worker starts, so it stays invisible while the work runs.
        Me.Visible = Boolean.Parse("False")
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' This runs once the worker finishes, even if it raised an error; Close raises
        ' FormClosing, which disposes the form.
        Me.Close()
    End Sub
End Class
