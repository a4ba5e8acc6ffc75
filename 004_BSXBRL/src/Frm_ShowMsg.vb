' Shows a message and a caption with one, two or three buttons whose texts the caller chooses,
' then reports which button was pressed. The caller calls SendOption to fill the form before
' showing it. Each button's Click handler passes the clicked button to getCtrl, stores the result
' in the shared AppSettings.CategoryName and closes the form. The caller reads that setting once
' the form is gone.
Imports WebControlCS.RegionControl
Imports App

Public Class Frm_ShowMsg
#Region "Public Function"
    ''' <summary>
    ''' Call this before Show or ShowDialog, because StartPosition only takes effect when the form
    ''' is first displayed. NoOfButtons picks which of the three button sets is made visible. Any
    ''' other value leaves visibility unchanged. Captions beyond the chosen count are ignored:
    ''' NoOfButtons = 2 with btn3 given uses only btn1 and btn2.
    ''' </summary>
    Public Sub SendOption(ByVal NoOfButtons As Integer, ByVal Messg As String, ByVal Tittle As String, Optional ByVal btn1 As String = "", Optional ByVal btn2 As String = "", Optional ByVal btn3 As String = "")
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True
        FormCaption1.CaptionLabel.Text = Tittle
        Label1.Text = Messg
        If NoOfButtons = 1 Then
            btn_1_1.Visible = True
            btn_1_1.Text = btn1
        ElseIf NoOfButtons = 2 Then
            btn_2_1.Visible = True
            btn_2_2.Visible = True
            btn_2_1.Text = btn1
            btn_2_2.Text = btn2
        ElseIf NoOfButtons = 3 Then
            btn_3_1.Visible = True
            btn_3_2.Visible = True
            btn_3_3.Visible = True
            btn_3_1.Text = btn1
            btn_3_2.Text = btn2
            btn_3_3.Text = btn3
        End If
    End Sub
#End Region

#Region "Dialog Closing function....."

    Private Sub btn_1_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_1_1.Click
        ' The sender is the clicked button, and TryCast yields Nothing if it is not a Button. Each
        ' button's Click handler overwrites the same setting, so only the last click counts.
        AppSettings.CategoryName = getCtrl(TryCast(sender, Button))
        Me.Close()
    End Sub

    Private Sub btn_2_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_2_2.Click
        AppSettings.CategoryName = getCtrl(TryCast(sender, Button))
        Me.Close()
    End Sub

    Private Sub btn_3_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_3_1.Click
        AppSettings.CategoryName = getCtrl(TryCast(sender, Button))
        Me.Close()
    End Sub

    Private Sub btn_3_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_3_2.Click
        AppSettings.CategoryName = getCtrl(TryCast(sender, Button))
        Me.Close()
    End Sub

    Private Sub btn_3_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_3_3.Click
        AppSettings.CategoryName = getCtrl(TryCast(sender, Button))
        Me.Close()
    End Sub

    Private Sub btn_2_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_2_1.Click
        AppSettings.CategoryName = getCtrl(TryCast(sender, Button))
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' This runs both after a button's Close call and when the window is closed directly. In the
    ''' direct case no button handler runs, so CategoryName is not updated.
    ''' </summary>
    Private Sub Frm_ShowMsg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(False)
    End Sub

    Private Sub Frm_ShowMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
