' Edits an HTML note in an embedded editor: a caller loads markup with SendOption, Save copies the
' edited markup into App.AppSettings.Version, and every close path ends in disposal, which clears
' App.AppSettings.IsConnected.
Imports SpiceLogic.WinHTMLEditor

Public Class frm_NotesControlNew

    Dim _DataType As String
    Dim _Data As Object

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub SendOption(ByVal data As String, ByVal DataType As String)
        Try

            _DataType = DataType
            ' Replaces the editor's whole content with the passed markup; a failure is reported
            ' through ShowError rather than thrown to the caller.
            Me.htmlEd.DocumentText = data

        Catch ex As Exception
            App.SessionState.ShowError("SendOption: " & ex.Message)
        End Try
    End Sub
    Private Sub Save_tClick(sender As Object, e As EventArgs) Handles btn_Save.Click
        App.AppSettings.Version = htmlEd.DocumentText
        App.AppSettings.IsConnected = False
        App.FormCloser.FormClose(Me)
    End Sub

    Private Sub cancel_tool_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        App.FormCloser.FormClose(Me)
    End Sub

    Private Sub frm_JournalControl_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose(True)

    End Sub

    Private Sub frm_JournalControl_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Key code 27 is Escape, so it closes without saving, like Cancel.
        If e.KeyCode = 27 Then
            App.FormCloser.FormClose(Me)
        End If
    End Sub

    Private Sub frmJournalControl_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        App.AppSettings.IsConnected = False
    End Sub
End Class
