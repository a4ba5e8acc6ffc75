''' <summary>
''' Shows a caller-set title and message; Yes or No stores true or false in
''' App.AppSettings.IsExpanded, and any close re-enables and reactivates Form1.
''' </summary>
Public Class Frm_Confirm

	Public Sub SendOption(ByVal msg As String, ByVal Title As String)
		Me.Text = Title
		Label1.Text = msg


	End Sub


	Private Sub btn_No_Click(sender As Object, e As EventArgs) Handles btn_No.Click
		App.AppSettings.IsExpanded = False

		Me.Close()
		Form1.Enabled = True
	End Sub

	Private Sub btn_Yes_Click(sender As Object, e As EventArgs) Handles btn_Yes.Click
		App.AppSettings.IsExpanded = True

		Me.Close()
		Form1.Enabled = True
	End Sub

	Private Sub Frm_Confirm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

	End Sub

	''' <summary>
	''' Also runs when the window is closed without a button, leaving IsExpanded unchanged.
	''' </summary>
	Private Sub Frm_Confirm_Closed(sender As Object, e As EventArgs) Handles Me.Closed
		Form1.Enabled = True
		Form1.Activate()
	End Sub

End Class
