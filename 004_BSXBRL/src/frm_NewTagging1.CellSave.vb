' Lets the user edit and save tagged values for rows of the AccountTree grid, storing each row's
' data in the DtlStyleEDBTrld table through _remoteServer. A click on an abstract row opens a
' modal form and rewrites the row's database entries if the values held in Value_frmCtrl and
' Value_frmCtrlPrv changed while it was open. A click on any other row stores txt_Html's content
' in the hidden HTML cell and passes it to SaveNodeValue, which updates or inserts one row. Each
' row's Tag is indexed: Tag(0) is used as the StyleId, and Tag(1) and Tag(2) hold the two values
' compared after the dialog. Every database call first reinitialises the connection and reports
' failure through AppSettings.ConnectionStatus.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports App

Partial Public Class frm_NewTagging1
    Inherits System.Windows.Forms.Form

    Private Sub OnCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles AccountTree.CellClick
        ' Only rows with a non-blank hidden node id and no "True" in the choices column are
        ' handled; any other click does nothing.
        If Trim(CStr(AccountTree.CurrentNode.Cells("ColHIddenNodeId").Value)) <> "" Then
            If Not CStr(AccountTree.CurrentNode.Cells("ColHIddenHasChoices").Value).Contains("True") Then
                If Trim(CStr(AccountTree.CurrentNode.Cells("ColHIddenAbstract").Value)).Contains("True") Then
                    HtmlEditorControl1.ReadOnly = False
                    Value_frmCtrl = CStr(AccountTree.CurrentNode.Cells("ColId").Value)
                    FormRegistry.ShowControlForm = New frm_ShowCtlr()
                    FormRegistry.OpacityForm = New Frm_Opacity()
                    ' Val turns the tags into numbers before they are stored as strings, so a
                    ' blank tag becomes "0" and "12abc" becomes "12".
                    Value_frmCtrl = CStr(Val(AccountTree.CurrentNode.Tag(1)))
                    Value_frmCtrlPrv = CStr(Val(AccountTree.CurrentNode.Tag(2)))
                    FormRegistry.ShowControlForm.SetCtrl("True", "", Nothing)
                    FormRegistry.ShowControlForm.StartPosition = FormStartPosition.CenterScreen
                    Frm_Opacity.FormType = ""
                    ' ShowDialog blocks until the opacity form closes. Its result is not used;
                    ' only the shared values it leaves behind matter.
                    Dim NewDialogResult As DialogResult = FormRegistry.OpacityForm.ShowDialog()

                    ' Both sides go through Val, so "5" and "5.0" count as equal. The rows are
                    ' rewritten only when at least one of the two values differs.
                    If Not (Val(AccountTree.CurrentNode.Tag(1)) = Val(Value_frmCtrl) And Val(AccountTree.CurrentNode.Tag(2)) = Val(Value_frmCtrlPrv)) Then
                        Dim SSql As New OleDbCommand()
                        ' All existing rows for this StyleId are removed first, so the two inserts
                        ' below replace them rather than add duplicates.
                        SSql.CommandText = "DELETE from DtlStyleEDBTrld where StyleId=" & CStr(AccountTree.CurrentNode.Tag(0))
                        SSql.CommandType = CommandType.Text
                        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", GetAppSetting(), 600)
                        Dim DialResult As DialogResult
                        ' The delete counts as successful when it leaves ConnectionStatus blank,
                        ' however many rows it removes. In any other case the status text is
                        ' shown and processing continues.
                        If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, SSql.CommandText, AppSettings.ConnectionStatus, Nothing) >= 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                            DialResult = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If

                        ' The parent row's Tag(0) goes into the first column and this row's Tag(0)
                        ' into the second, so the row must have a parent.
                        Dim Myrow As Integer = CInt(Val(AccountTree.CurrentNode.Parent.Tag(0)))
                        Dim Mycol As Integer = CInt(Val(AccountTree.CurrentNode.Tag(0)))
                        Dim id As String = CStr(AccountTree.CurrentNode.Cells("ColId").Value)
                        Dim Value_frmFormName As String = Value_frmCtrl
                        Dim Value_frmFormNamePrv As String = Value_frmCtrlPrv

                        ' The first row stores Value_frmCtrl tagged with AppSettings.Original. The
                        ' next insert stores Value_frmCtrlPrv tagged with AppSettings.Current.
                        SSql.CommandText = "INSERT INTO DtlStyleEDBTrld VALUES(" & CStr(Myrow) & ",'" & CStr(Mycol) & "','" & EscapeSql(id) & "','EDB','','','" & EscapeSql(Value_frmFormName) & "',' ','" & CStr(Val(AppSettings.Original)) & "')"
                        SSql.CommandType = CommandType.Text
                        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", GetAppSetting(), 600)
                        ' An insert counts as successful only when exactly one row is affected.
                        ' Otherwise the status is shown and the next step still runs.
                        If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, SSql.CommandText, AppSettings.ConnectionStatus, Nothing) = 1) Then
                            DialResult = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If

                        SSql.CommandText = "INSERT INTO DtlStyleEDBTrld VALUES(" & CStr(Myrow) & ",'" & CStr(Mycol) & "','" & EscapeSql(id) & "','EDB','','','" & EscapeSql(Value_frmFormNamePrv) & "',' ','" & CStr(Val(AppSettings.Current)) & "')"
                        SSql.CommandType = CommandType.Text
                        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", GetAppSetting(), 600)
                        If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, SSql.CommandText, AppSettings.ConnectionStatus, Nothing) = 1) Then
                            DialResult = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If

                        ' Writing the saved values back into the tag makes the next click compare
                        ' against what is now in the database.
                        AccountTree.CurrentNode.Tag(1) = Value_frmCtrl
                        AccountTree.CurrentNode.Tag(2) = Value_frmCtrlPrv
                    End If

                    Dim MyCell As DataGridViewCell = AccountTree.CurrentNode.Cells("ColHIddenHTML")
                    ' With Tag(1) = 12 and Tag(0) = 305, the cell becomes "LastColId_12_305".
                    Dim HttmlName As Object = "LastColId_" & AccountTree.CurrentNode.Tag(1) & "" & "_" & ""
                    MyCell.Value = HttmlName & AccountTree.CurrentNode.Tag(0)

                    HtmlEditorControl1.InnerText = CStr(AccountTree.CurrentNode.Cells("ColHIddenHTML").Value)
                    Try
                        ' Clearing the registry references lets the next click create fresh forms.
                        ' Any exception here is ignored.
                        FormRegistry.OpacityForm = Nothing
                        FormRegistry.ShowControlForm = Nothing
                    Catch ex As Exception
                    End Try

                    Exit Sub
                Else
                    Try
                        ' Nothing is stored when txt_Html holds no markup, but a save may still
                        ' follow below.
                        If Trim(txt_Html.InnerHtml) <> "" Then
                            HtmlEditorControl1.ReadOnly = False

                            ' When ValidateEntry returns False, the method returns before anything
                            ' is written to the grid or the database.
                            If Not ValidateEntry(txt_Html.InnerText) Then
                                Exit Sub
                            End If

                            ' For Text rows the HTML is re-serialised node by node through
                            ' HtmlReader and HtmlWriter, with FilterOutput off. An exception
                            ' partway through keeps whatever was written before it.
                            If Trim(CStr(AccountTree.CurrentNode.Cells("ColHIddenDataType").Value)) = Trim("Text") Then
                                Dim dd As WebControlCS.HtmlReader
                                Dim tw As WebControlCS.HtmlWriter
                                Try
                                    dd = New WebControlCS.HtmlReader(New StringReader(txt_Html.InnerHtml))
                                    ' The first Read positions the reader on the first node before
                                    ' the copy loop starts. Its return value is not checked.
                                    Dim ab As Boolean = dd.Read()
                                    Dim ff As New StringBuilder()
                                    tw = New WebControlCS.HtmlWriter(ff)
                                    tw.FilterOutput = False
                                    Try
                                        While Not dd.EOF
                                            tw.WriteNode(dd, False)
                                        End While
                                    Catch ex As Exception
                                    End Try

                                    If Not (ff Is Nothing) Then
                                        AccountTree.CurrentNode.Cells("ColHIddenHTML").Value = ff.ToString()
                                    Else
                                        AccountTree.CurrentNode.Cells("ColHIddenHTML").Value = ""
                                    End If
                                    dd = Nothing
                                    tw = Nothing
                                Catch ex As Exception
                                    dd = Nothing
                                    tw = Nothing
                                End Try

                                ' The editor is refreshed from the first selected row, not from
                                ' CurrentNode.
                                HtmlEditorControl1.InnerHtml = CStr(AccountTree.SelectedRows(0).Cells("ColHIddenHTML").Value)
                            Else
                                ' Rows that are not Text keep only the inner text, so markup is
                                ' dropped before storage.
                                AccountTree.CurrentNode.Cells("ColHIddenHTML").Value = txt_Html.InnerText
                                HtmlEditorControl1.InnerText = CStr(AccountTree.SelectedRows(0).Cells("ColHIddenHTML").Value)
                            End If
                        End If

                        ' A save happens only when the row already has a current value. Both
                        ' branches make the same call, so in effect the condition is that
                        ' txt_Html's HTML is non-empty.
                        If Trim(CStr(AccountTree.CurrentNode.Cells("ColHIddenCurrentValue").Value)) <> "" Then
                            If Trim(CStr(AccountTree.CurrentNode.Cells("ColHIddenDataType").Value)) = Trim("Text") And txt_Html.InnerHtml <> "" Then
                                SaveNodeValue(CLng(Val(AccountTree.CurrentNode.Tag(0))), CStr(AccountTree.CurrentNode.Cells("ColHIddenHTML").Value), CStr(AccountTree.CurrentNode.Cells("ColHIddenCurrentValue").Value), "")
                            ElseIf Trim(CStr(AccountTree.CurrentNode.Cells("ColHIddenDataType").Value)) <> Trim("Text") And txt_Html.InnerHtml <> "" Then
                                SaveNodeValue(CLng(Val(AccountTree.CurrentNode.Tag(0))), CStr(AccountTree.CurrentNode.Cells("ColHIddenHTML").Value), CStr(AccountTree.CurrentNode.Cells("ColHIddenCurrentValue").Value), "")
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    ' The text box is made editable again even when the save above threw and the
                    ' exception was swallowed.
                    txt_Html.ReadOnly = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' e is the StyleId, f the stored HTML, g the DataPath value and i an optional FormId. The
    ''' method updates the row when one exists and inserts one otherwise, then reloads the data.
    ''' </summary>
    Private Sub SaveNodeValue(ByVal e As Long, ByVal f As String, ByVal g As String, Optional ByVal i As String = "")

        ' The parent row's Tag(0) is used only when a new row is inserted.
        Dim Myparent As Long = CLng(Val(AccountTree.CurrentNode.Parent.Tag(0)))
        Dim strSQL As String = ""

        Try
            ' The opening parenthesis becomes a minus sign and the closing one is dropped. An
            ' accounting-style "(1,200)" becomes "-1,200".
            If g.Contains("(") Then
                g = Replace(g, "(", "-")
                g = Replace(g, ")", "")
            End If
            ' Only the opening parenthesis of i is replaced, so "(7)" becomes "-7)".
            If Trim(i) <> "" And i.Contains("(") Then
                i = Replace(i, "(", "-")
            End If
            If CStr(AccountTree.CurrentNode.Cells("ColHIddenDataType").Value) = "Date" Then
                ' CDate throws on text that is not a date. The Catch below then shows the message
                ' and nothing is saved.
                Dim w As Decimal = WebControlCS.UtilHelper.DateToNumber(CDate(g))
                g = w.ToString()
            End If
            ' ROW_NO+1 is positive for an existing row with a non-negative ROW_NO. When no row
            ' matches, the scalar does not parse above zero and the code takes an insert path.
            strSQL = "SELECT  ROW_NO+1 from  DtlStyleEDBTrld where  StyleId=" & CStr(e)
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", GetAppSetting(), 600)

            If CInt(Val(_remoteServer.executeScalarNew(AppSettings.Connection, strSQL, AppSettings.ConnectionStatus, Nothing))) > 0 Then
                If Trim(i) <> "" Then
                    strSQL = "UPDATE DtlStyleEDBTrld Set DataPath='" & EscapeSql(g) & "',FormId='" & EscapeSql(i) & "' where StyleId=" & CStr(e)
                Else
                    strSQL = "UPDATE DtlStyleEDBTrld Set DataPath='" & EscapeSql(g) & "' where  StyleId=" & CStr(e)
                End If
            ElseIf Trim(i) <> "" Then
                ' When a FormId is given, the insert writes a longer value list than the plain
                ' insert below.
                strSQL = "INSERT INTO DtlStyleEDBTrld VALUES(" & CStr(Myparent) & ",'" & CStr(e) & "','" & EscapeSql(f) & "','EDB','','','" & EscapeSql(g) & "','EDB','','','" & EscapeSql(i) & "',' ','" & CStr(Val(AppSettings.Original)) & "')"
            Else
                strSQL = "INSERT INTO DtlStyleEDBTrld VALUES(" & CStr(Myparent) & ",'" & CStr(e) & "','" & EscapeSql(f) & "','EDB','','','" & EscapeSql(g) & "',' ','" & CStr(Val(AppSettings.Original)) & "')"
            End If

            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", GetAppSetting(), 600)

            ' Success means exactly one affected row and an empty status. Anything else shows the
            ' status but still refreshes.
            If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, strSQL, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim DialResult As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            ' The reload runs whether or not the write succeeded.
            Refreshdata(Nothing)

        Catch ex As Exception
            ' Exceptions are shown to the user and not rethrown, so the click handler carries on.
            Dim DialResult As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs each time a cell gains focus and shows the selected row's stored HTML in the editor.
    ''' The editor is then left read-only.
    ''' </summary>
    Private Sub RefreshCellView(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles AccountTree.CellEnter
        btn_Save.Visible = True
        Try
            Try
                AccountTree.SelectedRows(0).Selected = True
            Catch ex As Exception
            End Try
            HtmlEditorControl1.ReadOnly = False
            ' "False" shows the stored value as plain text, a blank value renders it as HTML, and
            ' any other value clears the editor.
            If Trim(CStr(AccountTree.SelectedRows(0).Cells("ColHIddenAbstract").Value)) = "False" Then
                HtmlEditorControl1.InnerText = CStr(AccountTree.SelectedRows(0).Cells("ColHIddenHTML").Value)
            ElseIf Trim(CStr(AccountTree.SelectedRows(0).Cells("ColHIddenAbstract").Value)) = "" Then
                HtmlEditorControl1.InnerHtml = CStr(AccountTree.SelectedRows(0).Cells("ColHIddenHTML").Value)
            Else
                HtmlEditorControl1.InnerText = ""
            End If
            HtmlEditorControl1.ReadOnly = True

        Catch ex As Exception
            ' When there is no selected row, or anything else fails, the editor is left editable
            ' and empty.
            HtmlEditorControl1.ReadOnly = False
            HtmlEditorControl1.InnerHtml = ""
        End Try
    End Sub

    ''' <summary>
    ''' Removes every row for the StyleId and counts even zero removed rows as success. After
    ''' showing an exception it rethrows it, so the caller's in-memory clearing is skipped.
    ''' </summary>
    Private Sub DeleteTag(ByVal e As Long)

        Dim strSQL As String = ""

        Try
            strSQL = "DELETE from DtlStyleEDBTrld where StyleId=" & CStr(e)

            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", GetAppSetting(), 600)

            If Not CBool(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, strSQL, AppSettings.ConnectionStatus, Nothing) >= 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim DialResult As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            ' The reload follows the delete even when the status reported a failure.
            Refreshdata(Nothing)

        Catch ex As Exception
            Dim DialResultEx As DialogResult = MessageBox.Show(ex.Message)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' DoWork runs on a worker thread, so InvokeRequired is normally true. BeginInvoke then queues
    ''' FillTree on the UI thread and returns without waiting, so the worker finishes before the
    ''' tree is filled.
    ''' </summary>
    Private Sub OnFillTreeWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkw_FillTree.DoWork
        Try
            If Me.InvokeRequired Then
                Dim asyncResult As IAsyncResult = Me.BeginInvoke(New DoProcess(AddressOf FillTree))
            Else
                Dim result As Object = Me.Invoke(New DoProcess(AddressOf FillTree))
            End If
        Catch ex As Exception
            Dim ght As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub OnFillTreeCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles bkw_FillTree.RunWorkerCompleted
        ' The worker is disposed once it completes, which can be before the queued FillTree has
        ' run.
        bkw_FillTree.Dispose()
    End Sub

    Private Sub OnTreeDataChanged(ByVal sender As Object, ByVal e As EventArgs) Handles EditToolStripMenuItem.Click
        Try
            ' Searches txt_Html for the row's ColId text and moves focus to it. Failures, such as
            ' having no current row, are ignored.
            Dim d As Boolean = txt_Html.FindFirst(Trim(CStr(AccountTree.CurrentNode.Cells("ColId").Value)))
            Dim u As Boolean = txt_Html.Focus()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ResetTagCell(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            ' Rows without a hidden node id have nothing stored, so the delete is skipped.
            If Not Trim(CStr(AccountTree.CurrentNode.Cells("ColHIddenNodeId").Value)) = "" Then
                ' Tag(0) goes through Val and then CLng, so a blank tag deletes with StyleId 0.
                Dim str As String = CStr(Val(AccountTree.CurrentNode.Tag(0)))
                DeleteTag(CLng(str))

                ' The node is cleared in memory only after DeleteTag has returned without an
                ' exception.
                AccountTree.CurrentNode.Tag(1) = ""
                AccountTree.CurrentNode.Tag(2) = ""
                AccountTree.CurrentNode.Cells("ColHIddenHTML").Value = ""
                AccountTree.CurrentNode.Cells("ColHIddenCurrentValue").Value = ""
                HtmlEditorControl1.InnerHtml = ""
            Else
                Exit Sub
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal. For example,
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function EscapeSql(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
End Class
