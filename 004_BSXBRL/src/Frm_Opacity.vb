' Runs as a hidden form whose load starts a background worker, which passes control back to the UI
' thread to open one modal dialog, or run the user-data routine, chosen by the shared FormType.
' When the worker finishes, the form calls CloseOpacity(0) and closes itself, and closing disposes
' it.
Imports System.ComponentModel

Public Class Frm_Opacity
#Region "Property"
    ''' <summary>
    ''' Read only inside the worker, so it must be set before the form loads; any value other than
    ''' "Export", "Import" or "About" opens the control form.
    ''' </summary>
    Public Shared FormType As String = ""
    ''' <summary>
    ''' Set on the first run so the dispatch happens at most once per instance.
    ''' </summary>
    Private thanks As Boolean = False
#End Region

#Region "Initializing"
    Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Form"
    Private Sub Test(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub
    Private Sub Test2(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub
    Private Sub Test3(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)
    End Sub

    Private Sub Test4(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub
    Private Sub Test6(sender As Object, e As EventArgs) Handles Me.Load
        Me.Visible = False
        BackgroundWorker1.RunWorkerAsync()
    End Sub
#End Region

    Private Sub Test7(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            If thanks = False Then
                thanks = True

                ' Invoke waits until the modal dialog closes, so RunWorkerCompleted fires only
                ' after that.
                Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub()
                    Select Case FormType
                        Case "Export"
                            App.FormRegistry.PropertyForm.TopMost = True
                            Dim dr As DialogResult = App.FormRegistry.PropertyForm.ShowDialog()
                        Case "Import"
                            App.FormRegistry.AddFootNoteForm.TopMost = True
                            Dim dr As DialogResult = App.FormRegistry.AddFootNoteForm.ShowDialog()
                        Case "About"
                            App.SessionState.UserData.ConstructTemplate = False
                            App.SessionState.UserData.Run()
                        Case Else
                            App.FormRegistry.ShowControlForm.TopMost = True
                            Dim dr As DialogResult = App.FormRegistry.ShowControlForm.ShowDialog()
                    End Select
                End Sub))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Test8(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Func_System.CloseOpacity(0)
        Me.Close()
    End Sub

End Class
