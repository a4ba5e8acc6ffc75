Namespace Global.App
Partial Module SessionState
    ''' <summary>
    ''' The licence end date: the start-up checks put it in AppSettings.Rate as yyyyMMdd (0 when the
    ''' licence carries no date). Once today is past it the licence has expired: the expiry form
    ''' shows, and its Close ends the program, as at the other expiry checks.
    ''' </summary>
    Public Sub CheckAppEndingDate()
        If AppSettings.Rate > 0 AndAlso CDbl(Date.Today.ToString("yyyyMMdd")) > AppSettings.Rate Then
            Dim frm As New Global.BSXBRL.frmRegExpire
            frm.lbl_CDKey.Text = Global.RemoteClass.XBRL.CDKeyFull
            frm.lbl_RedID.Text = Global.RemoteClass.XBRL.RegistrationID
            frm.lbl_Msg.Text = "Your License is Expired." & vbCrLf & "Please Renew your Software Usage."
            frm.ShowDialog()
            End
        End If
    End Sub
End Module
End Namespace
