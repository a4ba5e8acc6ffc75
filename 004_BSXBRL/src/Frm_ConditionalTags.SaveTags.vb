' Edits two HTML texts tied to one element, which are stored as rows with sheet codes 100 and 101.
' SendOption must supply the element name and a table of existing rows before the form loads,
' because the Load handler fills the two editors from that table. Saving replaces the database
' rows for the element and the current language. It then copies both texts into the matching node
' of the open Word form and refreshes that form.
Partial Public Class Frm_ConditionalTags
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the key and source table that the Load handler reads; call it before showing the
    ''' form, or the Select at load runs on Nothing.
    ''' </summary>
    Public Sub SendOption(ByVal ElementName As String, ByVal dt As DataTable)
        _elementName = ElementName
        _optionsTable = dt
    End Sub

    Private Sub OnSaveClicked(sender As System.Object, e As System.EventArgs) Handles btn_Save.Click
        ' SaveConditionalTags handles its own errors and returns normally, so the grid below is
        ' updated with the editor text even when a database step failed.
        Call SaveConditionalTags()

        Try
            If WordForm IsNot Nothing Then
                If Not WordForm.IsDisposed Then
                    ' The node is found by the element name; if none matches, only the refresh
                    ' runs.
                    Dim Node As AdvancedDataGridView.TreeGridNode = WordForm.GetNodeFromPath(_elementName)
                    If Node IsNot Nothing Then
                        Node.Cells(Frm_Word.Col項目名_Option_齊藤追加).Value = CStmt(HtmlEditor2.BodyString)
                        Node.Cells(Frm_Word.Col本文_Option_齊藤追加).Value = CStmt(HtmlEditor3.BodyString)
                    End If

                    WordForm.RefreshData()
                End If
            End If

        Catch ex As Exception
            Call ErrorExit()
        End Try

        Me.Close()
        _SaveFlg = True
    End Sub

    Private Sub SaveConditionalTags()
        Try

            Dim dbCmd As OleDbCommand = CmdCreate()
            ' Deleting the code 100 and 101 rows before inserting keeps one row per code for this
            ' element and language; quotes in the name are doubled so the literal stays valid.
            dbCmd.CommandText = "DELETE FROM " & g_HaveManageTable & " WHERE SheetCode='100' AND  ObjectName ='" & Replace(_elementName, "'", "''") & "'  AND Lan='" & G_STR_LANG & "' "

            _remoteServer.InitialiseConn(Connection, GlobalConnection.CParam, G_STR_CLIENTNAME, G_STR_CMD_GETYOSHIKI_DAT)
            If ValidateReturnValue(CheckReturn(_remoteServer.ExecuteNonQueryNew(Connection, dbCmd.CommandText, ConnectionStatus), "DELETE FROM " & g_HaveManageTable & " WHERE SheetCode='100' AND   ObjectName ='" & _elementName & "'  AND Lan='" & G_STR_LANG & "' " & vbCrLf, SetMsgForCmd(ConnectionStatus)), dbCmd.CommandText, SetMsgForCmd(ConnectionStatus)) = ReturnFuncErrorCode Then
                Dim ret As DialogResult = MsgrWRN(ConnectionStatus)
                ' A failed first delete stops the save before anything is inserted; later failures
                ' only show a warning and the remaining steps still run.
                Return
            End If

            dbCmd.CommandText = "DELETE FROM " & g_HaveManageTable & " WHERE SheetCode='101' AND  ObjectName ='" & Replace(_elementName, "'", "''") & "' AND Lan='" & G_STR_LANG & "' "

            _remoteServer.InitialiseConn(Connection, GlobalConnection.CParam, G_STR_CLIENTNAME, G_STR_CMD_GETYOSHIKI_DAT)
            If ValidateReturnValue(CheckReturn(_remoteServer.ExecuteNonQueryNew(Connection, dbCmd.CommandText, ConnectionStatus), "DELETE FROM " & g_HaveManageTable & " WHERE SheetCode='101' AND  ObjectName ='" & _elementName & "' AND Lan='" & G_STR_LANG & "' " & vbCrLf, SetMsgForCmd(ConnectionStatus)), dbCmd.CommandText, SetMsgForCmd(ConnectionStatus)) = ReturnFuncErrorCode Then
                Dim ret As DialogResult = MsgrWRN(ConnectionStatus)
            End If
            dbCmd.CommandText = "INSERT INTO  " & g_HaveManageTable & " (SheetCode,ObjectName,Naiyou,Lan) VALUES (@Sheetcode,@ObjectName,@Naiyou,@Lan) "

            ' Parameters are added once here, then overwritten by name for the second insert,
            ' which reuses the same command text.
            AddAscParam(dbCmd, "@Sheetcode", "100")
            AddAscParam(dbCmd, "@ObjectName", _elementName)
            AddAscParam(dbCmd, "@Naiyou", CStmt(HtmlEditor2.BodyString))
            ' CInt throws on a non-numeric language string; the Catch then calls ErrorExit, and no
            ' insert runs.
            AddParam(dbCmd, "@Lan", OleDbType.Numeric, CInt(G_STR_LANG))

            _remoteServer.InitialiseConn(Connection, GlobalConnection.CParam, G_STR_CLIENTNAME, G_STR_CMD_GETYOSHIKI_DAT)
            If ValidateReturnValue(CheckReturn(_remoteServer.ExecuteNonQueryNew(Connection, dbCmd.CommandText, ConnectionStatus, CmdParameter(dbCmd)), dbCmd.CommandText, SetMsgForCmd(ConnectionStatus)), dbCmd.CommandText, SetMsgForCmd(ConnectionStatus)) = ReturnFuncErrorCode Then
                Dim ret As DialogResult = MsgrWRN(ConnectionStatus)
            End If

            SetDBStringParam(dbCmd, "@Sheetcode", "101")
            SetDBStringParam(dbCmd, "@ObjectName", _elementName)
            SetDBStringParam(dbCmd, "@Naiyou", CStmt(HtmlEditor3.BodyString))
            SetDBLongParam(dbCmd, "@Lan", G_STR_LANG)

            _remoteServer.InitialiseConn(Connection, GlobalConnection.CParam, G_STR_CLIENTNAME, G_STR_CMD_GETYOSHIKI_DAT)
            If ValidateReturnValue(CheckReturn(_remoteServer.ExecuteNonQueryNew(Connection, dbCmd.CommandText, ConnectionStatus, CmdParameter(dbCmd)), dbCmd.CommandText, SetMsgForCmd(ConnectionStatus)), dbCmd.CommandText, SetMsgForCmd(ConnectionStatus)) = ReturnFuncErrorCode Then
                Dim ret As DialogResult = MsgrWRN(ConnectionStatus)
            End If

        Catch ex As Exception
            Call ErrorExit()
        End Try
    End Sub

    Private Sub LoadEditorsFromRows(sender As Object, e As EventArgs) Handles Me.Load

        ' Doubling quotes keeps the DataTable filter expression valid when the element name
        ' contains an apostrophe.
        Dim DtR() As DataRow = _optionsTable.Select(ColElementName & "='" & Replace(_elementName, "'", "''") & "'")

        ' If several rows share a code, the last one wins; a missing code leaves that editor as it
        ' was.
        For i = 0 To DtR.Length - 1
            If CStmt(DtR(i)(ColSheetCode)) = "100" Then
                HtmlEditor2.BodyString = CStmt(DtR(i)(ColNaiyou))
            ElseIf CStmt(DtR(i)(ColSheetCode)) = "101" Then
                HtmlEditor3.BodyString = CStmt(DtR(i)(ColNaiyou))
            End If
        Next
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

End Class
