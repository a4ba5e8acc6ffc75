Imports System.Data.OleDb
Imports App

Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks a list of codes: the input passes if it is "XX", blank or whitespace-only, or if
    ''' every '|'-separated piece matches the pattern below; any exception falls through to the
    ''' function's default result of False.
    ''' </summary>
    Private Function IsValidNumericList(ByVal s As String) As Boolean
        Dim strArray() As String

        ' VB's And binds tighter than Or, so this reads as (length 2 and equal to "XX") or
        ' (trimmed length 0).
        If Len(Trim(s)) = 2 And s = "XX" Or Len(Trim(s)) = 0 Then
            Return True
        End If
        Try

            Dim rgx As System.Text.RegularExpressions.Regex = Nothing
            ' A piece must start with one or more pairs of digits and then have at least one more
            ' character from the bracket class, so it needs three characters at least: "123"
            ' matches (pair "12", then "3"), while "12" and "1A" do not.
            rgx = New System.Text.RegularExpressions.Regex("^([0-9]{2})+[0-9A-Za-z~~,.()-\\\/?|]+$")

            ' Input without a '|' is tested whole; input with one is split, and each piece is
            ' tested on its own.
            If s.Contains("|") Then
                strArray = s.Split("|"c)
            Else
                Return (rgx.IsMatch(s))
            End If

            ' Every piece must match, so an empty piece fails the list: "12A|" splits into "12A"
            ' and "", and "" does not match.
            If strArray.Length > 1 Then
                For i As Integer = 0 To strArray.Length - 1
                    If (Not rgx.IsMatch(strArray(i))) Then Return False
                Next
                Return True
            End If

        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Applies the same "XX", blank and per-piece pattern rules as IsValidNumericList, with the
    ''' same False result on an exception.
    ''' </summary>
    Private Function IsValidCodeList(ByVal s As String) As Boolean
        Dim strArray() As String

        If Len(Trim(s)) = 2 And s = "XX" Or Len(Trim(s)) = 0 Then
            Return True
        End If

        Try


            Dim rgx As System.Text.RegularExpressions.Regex = Nothing
            rgx = New System.Text.RegularExpressions.Regex("^([0-9]{2})+[0-9A-Za-z~~,.()-\\\/?|]+$")

            If s.Contains("|") Then
                strArray = s.Split("|"c)
            Else
                Return (rgx.IsMatch(s))
            End If

            If strArray.Length > 1 Then
                For i As Integer = 0 To strArray.Length - 1
                    If (Not rgx.IsMatch(strArray(i))) Then Return False
                Next
                Return True
            End If

        Catch ex As Exception
        End Try
    End Function

    Private Function IsEntryValid(ByVal s As String) As Boolean
        Return New System.Text.RegularExpressions.Regex("").IsMatch(s)
    End Function

    Private Function IsEntryValidAlt(ByVal s As String) As Boolean
        Return New System.Text.RegularExpressions.Regex("").IsMatch(s)
    End Function

    ''' <summary>
    ''' Sends one asset row to a stored procedure through the remote server; drs is read by
    ''' position, so its layout must match the indexes used below, with at least 24 items.
    ''' </summary>
    Private Function ExportFixedAssets(ByVal remote As RemoteClass.RemoteServer, _
                          ByVal drs As ArrayList) As Integer

        ' Index 2 of WebCombo1 selects the Current table setting, and any other choice selects
        ' Original.
        Dim Table As Integer = 0
        If WebCombo1.SelectedIndex = 2 Then
            Table = CInt(AppSettings.Current)
        Else
            Table = CInt(AppSettings.Original)
        End If

        Dim sqlstr$
        Try
            ' Command is a form field shared with AddParameter; it is released again after the
            ' call succeeds.
            Command = New OleDbCommand

            If AiCheckBox.Checked Then
                sqlstr = "InsertRow" & ReportType & "INPUT-N"
            ElseIf AiCheckBox.Checked = False Then
                sqlstr = "InsertRow" & ReportType & "INPUT-N"
            End If

            ' A timeout of 0 lets the stored procedure run without a time limit.
            Command.CommandTimeout = 0
            Command.CommandType = CommandType.StoredProcedure

            ' OleDb passes stored-procedure parameters by position rather than by name, so the
            ' order of these AddParameter calls has to match the procedure's parameter list.
            AddParameter(Command, _
              "@DocumentRowNo", CStr(drs(1)), OleDbType.VarChar)

            AddParameter(Command, _
             "@DocumentColNo", CStr(drs(2)), OleDbType.VarChar)

            ' Val keeps only the leading numeric part of the text, so "1,200" becomes 1 and "abc"
            ' becomes 0; the resulting Double is still sent as VarChar.
            AddParameter(Command, _
              "@AssetDescription", Val(CStr(drs(5))), OleDbType.VarChar)

            AddParameter(Command, _
              "@VehiclesAtCost", Val(CStr(drs(6))), OleDbType.VarChar)

            AddParameter(Command, _
              "@FreeholdLand", Val(CStr(drs(7))), OleDbType.VarChar)

            AddParameter(Command, _
              "@Buildings", Val(CStr(drs(8))), OleDbType.VarChar)

            AddParameter(Command, _
              "@PlantandMachinery", Val(CStr(drs(9))), OleDbType.VarChar)

            AddParameter(Command, _
              "@DataCentreEquipment", Val(CStr(drs(10))), OleDbType.VarChar)

            AddParameter(Command, _
              "@FF_Equip_Computer", Val(CStr(drs(11))), OleDbType.VarChar)

            AddParameter(Command, _
              "@FF_Equip_Motor", Val(CStr(drs(12))), OleDbType.VarChar)

            AddParameter(Command, _
              "@FF_Equip_Office", Val(CStr(drs(13))), OleDbType.VarChar)

            AddParameter(Command, _
              "@FF_Equip_Equip", Val(CStr(drs(14))), OleDbType.VarChar)

            AddParameter(Command, _
           "@FF_Equip_Fixture", Val(CStr(drs(15))), OleDbType.VarChar)

            AddParameter(Command, _
              "@OtherFixedAssets", Val(CStr(drs(16))), OleDbType.VarChar)

            AddParameter(Command, _
              "@FinanceLeases", Val(CStr(drs(17))), OleDbType.VarChar)

            AddParameter(Command, _
               "@Total", CStr(drs(18)), OleDbType.VarChar)

            AddParameter(Command, _
               "", Table, OleDbType.VarChar)

            ' With AiCheckBox ticked, four extra parameters go in before GoodWill, which moves the
            ' positions of every parameter after them.
            If AiCheckBox.Checked Then

                AddParameter(Command, _
                  "@Capital_W_I_P", Val(CStr(drs(19))), OleDbType.VarChar)

                AddParameter(Command, _
              "@TotalCWIP", Val(CStr(drs(20))), OleDbType.VarChar)

                AddParameter(Command, _
                  "@TangibleAssetsCWIP", Val(CStr(drs(21))), OleDbType.VarChar)

                AddParameter(Command, _
                  "@Others", "", OleDbType.VarChar)

                ' These form-level totals add up columns 19 to 21 across repeated calls;
                ' SaveSummary later writes them out, so every row must be exported before the
                ' summary is saved.
                Try
                    LeftMargin = LeftMargin + Val(CStr(drs(19)))
                    TopMargin = TopMargin + Val(CStr(drs(20)))
                    BottomMargin = BottomMargin + Val(CStr(drs(21)))
                Catch ex As Exception
                    Dim m As DialogResult = MessageBox.Show("error in total leasehold")
                End Try
            End If

            AddParameter(Command, _
              "@GoodWill", CStr(drs(23)), OleDbType.VarChar)

            AddParameter(Command, _
              "", drs(22), OleDbType.VarChar)

            ' Item 24 is optional; a shorter list sends an empty GoodwillAI so that the parameter
            ' count stays the same.
            If drs.Count > 24 Then
                AddParameter(Command, _
                "@GoodwillAI", drs(24), OleDbType.VarChar)
            Else
                AddParameter(Command, _
                "@GoodwillAI", "", OleDbType.VarChar)
            End If

            ' Shows ConnectionStatus whenever the call returns something other than 0 or leaves
            ' that status non-blank.
            If Not CBool(remote.ExecuteNonQueryNew(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, SessionState.SerializeCommand(Command)) = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim m As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            Dim i As Integer
            i = ResultList.IndexOf(Val(CStr(drs(0))))

            Command.Dispose()

            Command = Nothing

        Catch ex As Exception

            Dim m As MsgBoxResult = MsgBox(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Adds one parameter to cmd and does nothing when cmd is Nothing; any error is reported in a
    ''' message box instead of being passed to the caller.
    ''' </summary>
    Private Sub AddParameter(ByRef cmd As OleDbCommand, ByVal key As String, _
        ByVal value As Object, ByVal type As OleDbType, Optional ByVal direction As ParameterDirection = Data.ParameterDirection.Input)
        Try
            If Not cmd Is Nothing Then

                Dim p As OleDbParameter = New OleDbParameter(key, _
                    value)
                ' Setting OleDbType after construction replaces the type that the constructor
                ' inferred from value, so each caller fixes the declared type itself.
                p.OleDbType = type
                p.Direction = direction

                Dim temp As OleDbParameter = cmd.Parameters.Add(p)

            End If
        Catch ex As Exception

            Dim m As MsgBoxResult = MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the totals row as one command-text string, choosing the table the same way
    ''' ExportFixedAssets does.
    ''' </summary>
    Private Sub SaveSummary(ByVal remote As RemoteClass.RemoteServer)
        Dim Table As Integer = 0
        If WebCombo1.SelectedIndex = 2 Then
            Table = CInt(AppSettings.Current)
        Else
            Table = CInt(AppSettings.Original)
        End If
        Try
            ' The pieces are joined with no separator, giving "InsertRow" + ReportType +
            ' "INPUT-N", then the label values split by '|', then the table number, then the three
            ' margin totals split by '|'. For example, if Label29 shows 7 and Table is 1, that
            ' part reads "71|…". A non-numeric label becomes "0" through Val.
            Dim str() As String = {"InsertRow", ReportType, "INPUT-N", _
            CStr(Val(Label23.Text)), "|", _
            CStr(Val(Label22.Text)), "|", _
            CStr(Val(Label21.Text)), "|", _
            CStr(Val(Label20.Text)), "|", _
            CStr(Val(Label19.Text)), "|", _
            CStr(Val(Label18.Text)), "|", _
            CStr(Val(Label17.Text)), "|", _
            CStr(Val(Label16.Text)), "|", _
            CStr(Val(Label15.Text)), "|", _
            CStr(Val(Label27.Text)), "|", _
            CStr(Val(Label28.Text)), "|", _
            CStr(Val(Label29.Text)), "", _
            CStr(Table), _
            "|", LeftMargin.ToString(), _
            "|", TopMargin.ToString(), _
            "|", BottomMargin.ToString(), ""}

            Dim strSql As String = Join(str, "")

            ' No serialized command is passed here, so the server receives only the joined text.
            If Not CBool(remote.ExecuteNonQueryNew(AppSettings.Connection, strSql, AppSettings.ConnectionStatus, Nothing) = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim m As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
            Dim m As MsgBoxResult = MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sends the normalized cell values of the active sheet as one '|'-joined command; it always
    ''' uses AppSettings.Current whatever WebCombo1 shows, and it discards any exception without a
    ''' message.
    ''' </summary>
    Private Sub SaveSheetData(ByVal remote As RemoteClass.RemoteServer)
        Try
            Dim SSql() As String = {"InsertRow", ReportType, "", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "|", _
            NormalizeCellText(CStr(AxSpreadsheet1.ActiveSheet.Range("").Value)), "", _
            AppSettings.Current, ""}

            Dim strSql As String = Join(SSql, "")

            ' The same rule as the other saves: a non-zero result or a non-blank ConnectionStatus
            ' is shown to the user.
            If Not CBool(remote.ExecuteNonQueryNew(AppSettings.Connection, strSql, AppSettings.ConnectionStatus, Nothing) = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim m As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
