' Lets a user enter one year's closing stock and writes it into the trial balance table through a
' remote server. A caller passes an in-memory trial balance table and a year to SendOption, which
' fills the text box from the 'ST' group row. Saving replaces the 'CLST' and 'CLSTADJ' rows and
' derives the adjustment from the 'STO' row. It then reloads the table and rewrites the 'STADJ'
' row's debit and sign. SendOption must run before saving, because both steps read TrialDt and
' year.
Imports App

Public Class frm_ClosingStock

    Dim myRemoteserver As New RemoteClass.RemoteServer

    Dim TrialDt As DataTable
    Dim year As Integer


    Public Sub SendOption(ByVal TrialDt As DataTable, ByVal yr As Integer)

        ' MyClass is needed here because the parameter has the same name as the field.
        MyClass.TrialDt = TrialDt
        MyClass.year = yr
        DISPLAY_SUMMARY()
    End Sub
    Private Sub DISPLAY_SUMMARY()

        ' Only the first matching row's closing is used. The year is joined into the filter text,
        ' so the field must hold a real year before this runs.
        If TrialDt.Select("GrouptypeCode = 'ST' and Year = " & year).Length > 0 Then
            txt_ClosingStock.Text = Val(SessionState.Clean(TrialDt.Select("GrouptypeCode = 'ST' and Year = " & year)(0).Item("closing")))

        End If
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Call ExectuteSave()
    End Sub
    Private Sub ExectuteSave()
        ' Any exception ends the save without a message, and rows already deleted or inserted stay
        ' as they are.
        Try
            Dim qry As String = ""

            myRemoteserver.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, 259)
            qry = String.Format("delete from tb_Trial_Balance where Guid = 'CLST' and Year = {0}", year)
            ' The message appears only when the result is not positive and the status text is
            ' non-blank. A delete that matched no rows and left the status empty goes on silently.
            If Not (Val(myRemoteserver.ExecuteNonQueryNew(AppSettings.Connection, qry, AppSettings.ConnectionStatus, Nothing)) > 0 Or Trim(AppSettings.ConnectionStatus) = "") Then

                Dim retval As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)

            End If


            ' Placeholder {2} fills both Debit and Closing, and Credit stays 0.
            qry = String.Format("Insert into tb_Trial_Balance(Guid,Description,Debit,Credit,Closing,Ncode,Sign,Grouptype,ParentGroup,Nature,Level,Notesheets,[Year]) " &
                                " Values (" &
                                "'{0}','{1}'," &
                                "{2},0,{2}," &
                                "'{3}',1," &
                                "'{4}','{5}','{6}',0,0,{7})", "CLST", "CLOSING STOCK", Val(txt_ClosingStock.Text), "CLST", "ST", "ST", "ST", year)

            If Not (Val(myRemoteserver.ExecuteNonQueryNew(AppSettings.Connection, qry, AppSettings.ConnectionStatus, Nothing)) > 0 Or Trim(AppSettings.ConnectionStatus) = "") Then
                Dim retval As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)

            End If


            qry = String.Format("delete from tb_Trial_Balance where Guid = 'CLSTADJ' and Year = {0}", year)

            If Not (Val(myRemoteserver.ExecuteNonQueryNew(AppSettings.Connection, qry, AppSettings.ConnectionStatus, Nothing)) > 0 Or Trim(AppSettings.ConnectionStatus) = "") Then
                Dim retval As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)

            End If

            ' The adjustment starts at 0 with nature CR when no 'STO' row exists for the year.
            Dim goAhead As Double = 0.0

            Dim nature As String = "CR"

            If TrialDt.Select("Guid = 'STO' and Year = " & year).Length > 0 Then
                Dim dataRow As DataRow = TrialDt.Select("Guid = 'STO' and Year = " & year)(0)

                goAhead = Val(SessionState.Clean(dataRow.Item("closing")))

                nature = SessionState.Clean(dataRow.Item("Nature"))

            End If
            ' For a CR row the entry is added; otherwise it is subtracted. For example, STO
            ' closing 500 DR with an entry of 800 gives -300, which becomes 300 CR. An entry of
            ' 200 gives 300, which stays DR.
            If nature = "CR" Then

                goAhead += Val(txt_ClosingStock.Text)
            Else
                goAhead -= Val(txt_ClosingStock.Text)

                If (goAhead < 0.0) Then

                    goAhead = Math.Abs(goAhead)
                    nature = "CR"
                End If

            End If

            ' The adjustment goes into Credit and Closing, and its nature goes into Sign.
            qry = String.Format("Insert into tb_Trial_Balance(Guid,Description,Debit,Credit,Closing,Ncode,Sign,Grouptype,ParentGroup,Nature,Level,Notesheets,[Year]) " &
                                    " Values (" &
                                    "'{0}','{1}'," &
                                    "0,{2},{2}," &
                                    "'{3}',1," &
                                    "'{4}','{5}','{6}',0,0,{7})", "CLSTADJ", "CLOSING STOCK ADJUSTMENT", Fn.DoRoundValue(goAhead), "CLSTADJ", nature, "STO", "STO", year)


            ' TrialDt is cleared and refilled as the same object, so the caller's reference sees
            ' the reloaded rows that the STADJ step below reads.
            If Val(myRemoteserver.ExecuteNonQueryNew(AppSettings.Connection, qry, AppSettings.ConnectionStatus, Nothing)) > 0 Or Trim(AppSettings.ConnectionStatus) = "" Then
                TrialDt.Clear()
                myRemoteserver.GetDataTable(AppSettings.Connection, QueryName.selectTrialBalance, AppSettings.ConnectionStatus, TrialDt)
            Else
                Dim retval As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)

            End If

            If TrialDt.Select("Guid = 'STADJ' and Year = " & year).Length > 0 Then

                ' Takes the debit total of the 'STO' rows minus the debit total of the 'CLSTADJ'
                ' rows. For example, 1000 − 0 gives 1000 CR, and 400 − 700 gives 300 DR.
                Dim diff As Double = Val(SessionState.Clean(ColumnSumCalculator.ComputeSum(TrialDt, "debit", "Guid = 'STO' and Year = " & year))) - Val(SessionState.Clean(ColumnSumCalculator.ComputeSum(TrialDt, "debit", "Guid = 'CLSTADJ' and Year = " & year)))

                Dim dataRow As DataRow = TrialDt.Select("Guid = 'STADJ' and Year = " & year)(0)

                Dim signNew As String = ""
                If diff < 0.0 Then
                    diff = Math.Abs(diff)
                    signNew = "DR"
                Else

                    signNew = "CR"
                End If

                qry = String.Format("Update tb_Trial_Balance set Debit = {0}, Sign = '{1}' Where Guid = '{2}' and Year = {3}", Fn.DoRoundValue(diff), signNew, "STADJ", year)
                If Val(myRemoteserver.ExecuteNonQueryNew(AppSettings.Connection, qry, AppSettings.ConnectionStatus, Nothing)) > 0 Or Trim(AppSettings.ConnectionStatus) = "" Then
                    ' The form closes only when an STADJ row exists and its update succeeds.
                    ' Otherwise it stays open after saving.
                    Me.Close()
                Else
                    Dim retval As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)

                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub frm_ClosingStock_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form is disposed while closing, so it cannot be shown again after this.
        Me.Dispose(True)
    End Sub
End Class
