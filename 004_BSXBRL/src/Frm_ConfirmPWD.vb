Imports System.Data.OleDb
Imports App

Public Class Frm_ConfirmPWD

    ''' <summary>
    ''' Reset to an empty string after a successful lookup, just before the update statement is
    ''' built.
    ''' </summary>
    Dim UserPWD As String = ""
    Dim UserAccount As String = ""

    ''' <summary>
    ''' One helper shared by the lookup and the update; InitialiseConn is called before each remote
    ''' call, with a timeout argument of 8*10 = 80 for the lookup and 8*20 = 160 for the update.
    ''' </summary>
    Dim Remote As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
#Region "窗体事件"

    Private Sub Frm_User_Setting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


#End Region
    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        UserAccount = "" & CStr(AppSettings.LeftMargin) & ""
        Dim ELACCOUNTCMD As New OleDbCommand
        Dim CMD As New OleDbCommand
        Dim Ds As New DataSet
        Dim sDomain As String = AppPaths2.GetServerName() & "" & UserAccount
        Dim sql As String = String.Format("", sDomain)
        ' Single quotes are doubled so the typed account and password can sit inside quoted
        ' literals; only the account is trimmed, so spaces in the password still count.
        CMD.CommandText = "" & Replace(Trim(txt_uid.Text), "'", "''") & "" & Replace(txt_pwd.Text, "'", "''") & ""

        Remote.InitialiseConn(AppSettings.ReportSubtitle, sql, AppPaths2.GetServerName(), 8 * 10)
        ' Results land in Ds under the table name "ZWYH_UID_DOWHY", and any server message is
        ' passed back through AppSettings.LastMessage.
        Remote.GetDataSet(AppSettings.ReportSubtitle, CMD.CommandText, AppSettings.LastMessage, Ds, "ZWYH_UID_DOWHY")

        ' Ds.Tables(0) assumes GetDataSet added a table; zero rows means the account and password
        ' pair did not match.
        If Ds.Tables(0).Rows.Count > 0 Then

            UserPWD = ""

            Dim sqlUpdated As String = AppPaths2.GetServerName() & "" & UserPWD
            Dim sqlStrUpdate As String = String.Format("", sqlUpdated)

            ' OleDb binds parameters by position, so the AddWithValue calls below must stay in
            ' placeholder order: pwda, COMPANY_ID, uid, pwd.
            ELACCOUNTCMD.CommandText = "UPDATE [YHXX] SET PWDA=@pwda " & _
                                       "WHERE COMPANY_ID=@COMPANY_ID AND UID=@uid AND PWD=@pwd"
            ELACCOUNTCMD.CommandTimeout = 30
            ELACCOUNTCMD.CommandType = CommandType.Text
            ELACCOUNTCMD.Parameters.AddWithValue("@pwda", AppSettings.LeftMargin)
            ELACCOUNTCMD.Parameters.AddWithValue("@COMPANY_ID", AppSettings.LeftMargin)
            ELACCOUNTCMD.Parameters.AddWithValue("@uid", Trim(txt_uid.Text))
            ELACCOUNTCMD.Parameters.AddWithValue("@pwd", txt_pwd.Text)

            Remote.InitialiseConn(AppSettings.ReportSubtitle, sqlStrUpdate, AppPaths2.GetServerName(), 8 * 20)

            ' Or evaluates both sides, so CInt runs even when LastMessage is empty; the form
            ' closes if either test holds.
            If CInt(Remote.ExecuteNonQueryNew(AppSettings.ReportSubtitle, ELACCOUNTCMD.CommandText, AppSettings.LastMessage, SessionState.ConvertOleDbCParaToString(ELACCOUNTCMD))) > 0 _
                        Or AppSettings.LastMessage = "" Then

                Me.Close()

            Else

                MessageBox.Show(AppSettings.LastMessage)
            End If
        Else

            ' The message reads "Account or password is wrong."
            MsgBox("帐号或密码错误。", MsgBoxStyle.OkOnly)

        End If

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape closes the form the same way the cancel button does.
    ''' </summary>
    Private Sub Frm_User_Setting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
