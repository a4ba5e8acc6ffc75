' Lets the user pick one of four radio buttons, see the narration text stored for that button's
' code, and save new narration. On load, LoadMasterData fills dsMaster from the remote server,
' ShowNarration looks up the checked code in it, and only then is IsLoading set so the radio
' handlers start refreshing the text box. Saving runs SetNumbering (an update, then a
' parameterised insert), reloads dsMaster, and passes its first table to
' SessionState.SerializeObject.
Imports App

Public Class frm_NarrationMaster
    Dim remoteServer As New RemoteClass.RemoteServer
    Dim dsMaster As DataSet
    ''' <summary>
    ''' Stays False until Form Load has finished, so CheckedChanged events raised before then do not
    ''' call ShowNarration against an empty dsMaster.
    ''' </summary>
    Dim IsLoading As Boolean = False

    ''' <summary>
    ''' Replaces dsMaster on every call. Any failure is reported to the user, and dsMaster keeps its previous
    ''' table, or stays Nothing on the first load.
    ''' </summary>
    Private Sub LoadMasterData()
        Try
            ' The connection is initialised again before every fetch, so a reload after saving
            ' uses the same settings as the first load.
            Call remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, AppPaths2.GetCmdConnection(), 0)
            Dim binData As Byte() = remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, TABLE_MMACRO_NAME, AppSettings.LastMessage)
            Dim offset As Integer = 0
            ' Starting at offset 0 means the table is decoded from the beginning of the returned
            ' bytes.
            Dim dtNArray As DataTable = WebControlCS.DataSetCodec.DecompressDataTable(binData, offset)
            ' ShowNarration finds the table by this name, not by position.
            dtNArray.TableName = TABLE_MMACRO_NAME
            dsMaster = New DataSet()
            dsMaster.Tables.Add(dtNArray)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 採番
    ''' </summary>
    Private Function SetGenCode() As String
        ' The first checked button wins in F9, F10, F11, F12 order; with none checked the result
        ' is an empty string, which SetNumbering treats as nothing to save.
        If RadBtn_F9.Checked = True Then
            SetGenCode = GEN_MACRO807
        ElseIf RadBtn_F10.Checked = True Then
            SetGenCode = GEN_MACRO808
        ElseIf RadBtn_F11.Checked = True Then
            SetGenCode = GEN_MACRO809
        ElseIf RadBtn_F12.Checked = True Then
            SetGenCode = GEN_MACRO834
        Else
            SetGenCode = ""
        End If
    End Function
    ''' <summary>
    ''' Reloading after the save lets dsMaster include the row just written before it is serialised.
    ''' </summary>
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        '採番
        Call SetNumbering()

        '再度データ格納
        Call LoadMasterData()

        'データセットの格納
        If dsMaster IsNot Nothing Then
            ' Index 0 is the one table that LoadMasterData adds.
            Call SessionState.SerializeObject(dsMaster.Tables(0))
        End If
    End Sub

    ''' <summary>
    ''' 採番
    ''' </summary>
    Private Sub SetNumbering()
        Try
            Dim strNum As String = SetGenCode()

            '入力データのチェック
            If Trim(strNum) = "" Then Exit Sub

            'データの更新
            Dim strNarration As String = Trim(txt_Narration.Text)
            ' The update is sent first, and any text it leaves in LastMessage stops the insert
            ' from running.
            Dim strValue As String = GIJI + GEN_UPDATE + HYPHEN + TextConverter.Normalize(strNum) + BACK_COMMA
            remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strValue, AppSettings.LastMessage, Nothing)
            If Trim(AppSettings.LastMessage) <> "" Then
                MessageBox.Show(AppSettings.LastMessage)
            Else
                '採番データの格納
                Dim strSQL As String = BEGIN_INSERT + GEN_TABLE + FO + GEN_INSERT_ITEM + ")" + VALUES_VALUE
                Dim cmdGen As New OleDbCommand()
                ' The command has no connection and is never run here; it only carries the code
                ' and narration as parameters, serialised alongside strSQL.
                Dim oleGno As OleDbParameter = cmdGen.Parameters.AddWithValue(GENO, strNum)
                Dim oleDesi As OleDbParameter = cmdGen.Parameters.AddWithValue(GEN_DESCRIPTION, strNarration)
                remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strSQL, AppSettings.LastMessage, SessionState.SerializeObject(cmdGen))

                If Trim(AppSettings.LastMessage) <> "" Then
                    MessageBox.Show(AppSettings.LastMessage)
                Else
                    ' Reached only when neither remote call left text in LastMessage.
                    MessageBox.Show(USER_REGIST_COMPLETED, MSG_ALERT)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ShowNarration()
        Try
            Dim strNum As String = SetGenCode()

            '採番のデータテーブルを取得する
            If dsMaster Is Nothing Then
                ' With no master data, the box is cleared instead of showing stale text.
                txt_Narration.Text = ""
                Exit Sub
            End If
            Dim dtNumber As DataTable = dsMaster.Tables(TABLE_MMACRO_NAME)
            ' The filter compares GENO with the selected code, wrapped in BACK_COMMA on both
            ' sides.
            Dim r() As DataRow = dtNumber.Select(GENO + EQUAL + BACK_COMMA + strNum + BACK_COMMA)

            'データが取得できた場合
            If r.Length > 0 Then
                ' When several rows match, only the first one is shown.
                txt_Narration.Text = Trim(SessionState.Clean(r(0)(GEN_DESCRIPTION)))
            Else
                txt_Narration.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RadBtn_F9_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_F9.CheckedChanged
        ' CheckedChanged fires for both the button that is checked and the one that is unchecked,
        ' so ShowNarration can run twice per switch; both runs read the same checked state.
        If IsLoading Then
            Call ShowNarration()
        End If
    End Sub


    Private Sub RadBtn_F10_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_F10.CheckedChanged
        If IsLoading Then
            Call ShowNarration()
        End If
    End Sub

    Private Sub RadBtn_F11_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_F11.CheckedChanged
        If IsLoading Then
            Call ShowNarration()
        End If
    End Sub

    Private Sub RadBtn_F12_CheckedChanged(sender As Object, e As EventArgs) Handles RadBtn_F12.CheckedChanged
        If IsLoading Then
            Call ShowNarration()
        End If
    End Sub

    ''' <summary>
    ''' 閉じるボタン
    ''' </summary>
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Form Closingイベント
    ''' </summary>
    Private Sub frm_NarrationMaster_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(False)
    End Sub

    ''' <summary>
    ''' Form Loadイベント
    ''' </summary>
    Private Sub frm_NarrationMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call LoadMasterData()
        ' Shows the narration for whichever button is checked at start, before the handlers are
        ' enabled.
        Call ShowNarration()
        IsLoading = True
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub
End Class
