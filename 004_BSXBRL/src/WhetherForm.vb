''' <summary>
''' On load, fetches a dataset through the remote server and fills the grid with one numbered row
''' per "Z01062" record, sorted by Wchk_Ord_No and showing its Whth_Desp; any load error goes to
''' AppSettings.LogError.
''' </summary>
Public Class WhetherForm
    Dim dts_Sts As New DataSet

    Dim RmtSrvr_fth As New RemoteClass.RemoteServer


    Private Sub GetDatas_Whethr()
        RmtSrvr_fth.InitialiseConn(AppSettings.Connection, AppSettings.DBN_EVOWEB, AppSettings.EVO_SYSCODE, AppSettings.USER_ID)
        ' fillData reads the dataset stored here, so this call must run first.
        dts_Sts = RmtSrvr_fth.GetWhetherData(AppSettings.Connection, AppSettings.ConnectionStatus)
    End Sub

    Private Sub fillData()
        Dim sno As Integer = 0
        For Each drwHID In dts_Sts.Tables("Z01062").Select("", "Wchk_Ord_No")
            Dim drwGrd = tgv_Whether.Rows.Add()
            ' Takes the last grid row, the one just added.
            Dim rowIndex = tgv_Whether.Rows.Item(tgv_Whether.Rows.Count - 1)
            ' Numbering starts at 1.
            sno = sno + 1
            rowIndex.Cells(0).Value = sno
            rowIndex.Cells(1).Value = drwHID.Item("Whth_Desp")
            Dim row_data1() = dts_Sts.Tables("Z01055").Select("word_wchk = " & CStr(drwHID.Item("Wchk_Code")))
        Next
    End Sub
    Private Sub sample4_frm_Whethr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GetDatas_Whethr()
            fillData()
        Catch ex As Exception
            AppSettings.LogError(ex)
        End Try
    End Sub

End Class
