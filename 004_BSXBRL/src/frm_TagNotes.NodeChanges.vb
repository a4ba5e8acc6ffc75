Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_TagNotes

    Inherits System.Windows.Forms.Form

    Private Sub SaveNodeChanges(ByVal e As AdvancedDataGridView.TreeGridNode)
        ' And binds tighter than Or, so this reads (HasChildren And HasMatchingRow) Or cell 6 is
        ' "Note Number". VB And and Or do not short-circuit, so HasMatchingRow and CInt(e.Tag(24))
        ' are evaluated even for a "Note Number" row, and a Tag(24) that CInt cannot convert
        ' throws here.
        If e.HasChildren = True And HasMatchingRow(CInt(e.Tag(24))) = True Or Trim(UCase(CStr(e.Cells(6).Value))) = Trim(UCase("Note Number ")) Then
            If UCase(CStr(e.Cells(6).Value)) = UCase("Note Title ") Then
                Dim nd1 As TreeGridNode = GetNodeByName("Note Text ", GetNodeByName("Training Course", Nothing, True), True)
                If IsSubScheduleNode(nd1) Then
                    Dim dgr = MessageBox.Show("Can't Delete Network Text First Delete Network Details")
                    Exit Sub
                End If

            ElseIf UCase(CStr(e.Cells(6).Value)) = UCase("Note Text ") Then
                Dim nd1 As TreeGridNode = GetNodeByName("Note Title ", GetNodeByName("Training Course", Nothing, True), True)
                If IsSubScheduleNode(nd1) Then
                    Dim dgr = MessageBox.Show("Can't Delete Network Text First Delete Network Details")
                    Exit Sub
                End If
            End If
            ' Both branches open the modal schedule-number dialog, and nothing is written unless
            ' ChkFlag is True once it closes. ChkFlag is reset to False at once, so each later
            ' save needs it set again.
            If IsSubScheduleNode(e) Then
                FormRegistry.ScheduleNoForm = New frm_ScheduleNo
                FormRegistry.ScheduleNoForm.ShowDialog()
                If ChkFlag = True Then
                    Try
                        ChkFlag = False
                        Dim cmd As New OleDbCommand("", Connection)
                        Dim dR As DataRow = Nothing
                        ' With no mapped tag, the node's own cell text is the Gaap DataKey. If
                        ' Select finds no row, indexing with (0) throws, and the empty Catch ends
                        ' the save silently, leaving any earlier update in place.
                        If MapStandardToTag(ReadNoteValue(CInt(e.Tag(24)))) = "" Then
                            dR = TagData.Tables("Gaap").Select("DataKey='" & GetNonEmptyCellText(e) & "'")(0)
                        Else
                            dR = TagData.Tables("Gaap").Select("DataKey='" & MapStandardToTag(ReadNoteValue(CInt(e.Tag(24)))) & "'")(0)
                        End If

                        cmd.CommandText = "update TaxonmyFile set SchNo=? where RDFAbout=?"
                        cmd.Parameters.AddWithValue("SchNo", SessionState.ToStr(SchNo))
                        cmd.Parameters.AddWithValue("RDFAbout", CStr(e.Tag(24)))
                        cmd.CommandType = CommandType.Text
                        ' The remote connection is re-initialised before every statement, and each
                        ' write is sent on its own.
                        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                        ' A write counts as done only when exactly one row is affected and
                        ' ConnectionStatus is blank. In any other case the status is shown, but
                        ' the steps that follow still run.
                        If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.GetData(cmd)) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                            Dim dgr = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If
                        e.Cells(3).Value = Trim(SchNo)
                        cmd.CommandText = "Update Gaap set  Mergeas=? where DataKey=?"
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("Mergeas", SessionState.ToStr(Trim(SchNo) & "" & e.Cells(3).Value))
                        cmd.Parameters.AddWithValue("DataKey", CStr(dR("DataKey")))
                        cmd.CommandType = CommandType.Text
                        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                        If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.GetData(cmd)) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                            Dim dgr = MessageBox.Show(AppSettings.ConnectionStatus)
                        End If
                        GetNode(CInt(dR("DataKey")), Nothing).Cells(3).Value = "Technical " & Trim(SchNo) & "" & e.Cells(3).Value & ""

                        ' The cached Gaap table is cleared and reloaded so that later Select calls
                        ' on DataKey see the new Mergeas values.
                        TagData.Tables("Gaap").Rows.Clear()
                        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                        _remoteServer.GetDataSet(AppSettings.Connection, "Select Distinct * from Gaap", AppSettings.ConnectionStatus, TagData, "Gaap")
                    Catch ex As Exception
                    End Try


                End If
            Else
                FormRegistry.ScheduleNoForm = New frm_ScheduleNo
                FormRegistry.ScheduleNoForm.ShowDialog()
                If ChkFlag = True Then
                    ChkFlag = False
                    Try
                        ProjectErrorClearer.ClearError()
                        Dim dR As DataRow
                        Dim cmd As New OleDbCommand("", Connection)
                        ' Non-"T" rows take one of three paths. With no mapped tag and no cell
                        ' text, only a Note Number row is written. With cell text and no mapped
                        ' tag, that text is the Gaap key. Otherwise the mapped tag is the key.
                        If MapStandardToTag(ReadNoteValue(CInt(e.Tag(24)))) = "" Then
                            If GetNonEmptyCellText(e) = "" Then

                                If Trim(UCase(CStr(e.Cells(6).Value))) = Trim(UCase("Note Number ")) Then


                                    ' Only SchNo and NetPresAbs are set here. No Gaap row is
                                    ' involved, so no other node is relabelled.
                                    cmd.CommandText = "Update TaxonmyFile set SchNo=? , NetPresAbs='Training Course' where RDFAbout=?"
                                    cmd.Parameters.AddWithValue("SchNo", SessionState.ToStr(SchNo))
                                    cmd.Parameters.AddWithValue("RDFAbout", CStr(e.Tag(24)))
                                    cmd.CommandType = CommandType.Text
                                    _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                                    If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.GetData(cmd)) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                        Dim dgr = MessageBox.Show(AppSettings.ConnectionStatus)
                                    End If
                                    e.Cells(3).Value = Trim(SchNo)

                                Else
                                    Dim dgr = MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If
                            Else
                                ' The Gaap DataKey found from the cell text is stored in
                                ' FromRDFID, tying this taxonomy row to that Gaap row.
                                dR = TagData.Tables("Gaap").Select("DataKey='" & GetNonEmptyCellText(e) & "'")(0)
                                cmd.CommandText = "Update TaxonmyFile set SchNo=? , NetPresAbs='Training Course',[FromRDFID]=? where RDFAbout=?"
                                cmd.Parameters.AddWithValue("SchNo", SessionState.ToStr(SchNo))
                                cmd.Parameters.AddWithValue("FromRDFID", CStr(dR("DataKey")))
                                cmd.Parameters.AddWithValue("RDFAbout", CStr(e.Tag(24)))
                                cmd.CommandType = CommandType.Text
                                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.GetData(cmd)) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                    Dim dgr = MessageBox.Show(AppSettings.ConnectionStatus)
                                End If
                                e.Cells(3).Value = Trim(SchNo)
                                cmd.CommandText = "" & CStr(e.Tag(24)) & "" & SessionState.ToStr(Trim(SchNo) & "" & e.Cells(3).Value) & "' where DataKey= '" & CStr(dR("DataKey"))
                                cmd.CommandType = CommandType.Text
                                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                    Dim dgr = MessageBox.Show(AppSettings.ConnectionStatus)
                                End If
                                GetNode(CInt(dR("DataKey")), Nothing).Cells(3).Value = "Technical " & Trim(SchNo) & "" & e.Cells(3).Value & ""
                                cmd.CommandText = "" & CStr(e.Tag(24)) & "" & CStr(dR("DataKey")) & ""
                                cmd.CommandType = CommandType.Text
                                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                    Dim dgr = MessageBox.Show(AppSettings.ConnectionStatus)
                                End If
                            End If
                        Else

                            ' The key comes from MapStandardToTag applied to the note value read
                            ' for Tag(24). It must match a Gaap DataKey, or the (0) index throws
                            ' into the Catch.
                            dR = TagData.Tables("Gaap").Select("DataKey='" & MapStandardToTag(ReadNoteValue(CInt(e.Tag(24)))) & "'")(0)
                            cmd.CommandText = "Update TaxonmyFile set SchNo=? , NetPresAbs='Training Course',[FromRDFID]=? where RDFAbout=?"
                            cmd.Parameters.AddWithValue("SchNo", SessionState.ToStr(SchNo))
                            cmd.Parameters.AddWithValue("FromRDFID", CStr(dR("DataKey")))
                            cmd.Parameters.AddWithValue("RDFAbout", CStr(e.Tag(24)))
                            cmd.CommandType = CommandType.Text
                            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                            If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.GetData(cmd)) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                Dim dgr = MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            e.Cells(3).Value = Trim(SchNo)

                            ' After Trim, this holds whenever cell 6 is not blank, so the Gaap
                            ' relabel and the follow-up statement run only for rows that have a
                            ' type label.
                            If Trim(UCase(CStr(e.Cells(6).Value))) <> Trim(UCase("")) Then
                                cmd.CommandText = "" & CStr(e.Tag(24)) & "" & Trim(SchNo) & "" & e.Cells(3).Value & "' where DataKey= '" & CStr(dR("DataKey"))
                                cmd.CommandType = CommandType.Text
                                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                    Dim dgr = MessageBox.Show(AppSettings.ConnectionStatus)
                                End If

                                GetNode(CInt(dR("DataKey")), Nothing).Cells(3).Value = "Technical " & Trim(SchNo) & "" & e.Cells(3).Value & ""

                                cmd.CommandText = "" & CStr(e.Tag(24)) & "" & CStr(dR("DataKey")) & ""
                                cmd.CommandType = CommandType.Text
                                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                                If Not (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                    Dim dgr = MessageBox.Show(AppSettings.ConnectionStatus)
                                End If
                            End If
                        End If
                        ' The reload runs on every path that reaches this point without an
                        ' exception, including the Note Number path, which did not touch Gaap.
                        TagData.Tables("Gaap").Rows.Clear()
                        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & "", AppPaths2.StartupPath(), 0)
                        _remoteServer.GetDataSet(AppSettings.Connection, "Select Distinct * from Gaap", AppSettings.ConnectionStatus, TagData, "Gaap")
                    Catch ex As Exception
                    End Try
                End If
            End If
        Else
            Dim dgr = MessageBox.Show("Please select Note Title/Note Text to save", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Collects the DataKey of every row in TagData.Tables(4) whose DataKey or NetPresAbs equals e,
    ''' joined with commas. For example, keys 12 and 15 give "12,15", and no match gives "".
    ''' </summary>
    Private Function JoinColumnValues(ByVal e As String) As String
        Dim txt As String = ""
        ' e is placed inside quotes in the filter expression as it is, so an apostrophe in e
        ' breaks the expression.
        Dim dts() As DataRow = TagData.Tables(4).Select("DataKey='" & e & "' Or NetPresAbs='" & e & "'")
        For i As Integer = 0 To dts.Length - 1
            Dim dR As DataRow = dts(i)
            txt = txt & CStr(dR("DataKey")) & ","
        Next
        If Len(txt) > 0 Then
            ' Drops the comma left after the last key. The length check keeps Substring from
            ' running on an empty string.
            txt = txt.Substring(0, Len(txt) - 1)
        End If
        txt = txt & ""
        Return txt
    End Function
    ''' <summary>
    ''' Depth-first search below f for a node whose Cells(3) equals e. f's own cell is not tested,
    ''' and the first match ends the search.
    ''' </summary>
    Private Function HasNodeWithValue(ByVal e As String, ByVal f As TreeGridNode) As Boolean
        For Each r As TreeGridNode In f.Nodes
            ' The comparison uses the cell's object value, so it follows late-bound VB comparison
            ' rather than a trimmed or case-folded text match.
            If r.Cells(3).Value = e Then
                Return True
            End If
            If r.HasChildren Then
                If HasNodeWithValue(e, r) Then
                    Return True
                End If

            End If


        Next
        Return False


    End Function
    ''' <summary>
    ''' Removes every apostrophe, so "Note's" becomes "Notes", which makes the text fit inside a
    ''' quoted filter value.
    ''' </summary>
    Private Function NormalizeText(ByVal e As String) As String

        e = Replace(e, "'", "")
        Return e
    End Function

    Private Sub ProcessChildNodes(ByVal e As TreeGridNode, ByVal f As Integer, ByRef g As OleDbCommand)
        Try
            For Each x As TreeGridNode In e.Nodes
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Save handler for the current CalendarTree row. Heading rows are rejected before
    ''' SaveNodeChanges runs.
    ''' </summary>
    Private Sub ValidateCurrentNode(ByVal e As Object, ByVal f As EventArgs)
        ' Each comparison trims and upper-cases both sides, so the trailing spaces in the literals
        ' do not matter here, unlike the untrimmed tests in SaveNodeChanges.
        If UCase(Trim(SessionState.Clean(CalendarTree.CurrentNode.Cells(6).Value))) = Trim(UCase("Note Title ")) Or UCase(Trim(SessionState.Clean(CalendarTree.CurrentNode.Cells(6).Value))) = Trim(UCase("Note Number ")) Or UCase(Trim(SessionState.Clean(CalendarTree.CurrentNode.Cells(6).Value))) = Trim(UCase("Note Text ")) Or UCase(Trim(SessionState.Clean(CalendarTree.CurrentNode.Cells(6).Value))) = Trim(UCase("Rich Text Note Text ")) Or UCase(Trim(SessionState.Clean(CalendarTree.CurrentNode.Cells(6).Value))) = Trim(UCase("Training Course ")) Or UCase(Trim(SessionState.Clean(CalendarTree.CurrentNode.Cells(6).Value))) = Trim(UCase("Rich Text Month Text ")) Or UCase(Trim(SessionState.Clean(CalendarTree.CurrentNode.Cells(6).Value))) = Trim(UCase("Rich Text Task Text ")) Or UCase(Trim(SessionState.Clean(CalendarTree.CurrentNode.Cells(6).Value))) = Trim(UCase("Training Amount ")) Then
            Dim dgr = MessageBox.Show("Please choose any child cell")
            Exit Sub
        End If

        ' SaveNodeChanges may reload Gaap and relabel nodes. The role is checked only after that,
        ' on the current row, and only role "T" rows are recoloured by ApplyNodeHighlight, whose
        ' result is not used.
        SaveNodeChanges(Me.CalendarTree.CurrentNode)
        If IsSubScheduleNode(Me.CalendarTree.CurrentNode) Then
            Dim bB As Boolean = ApplyNodeHighlight(CInt(Me.CalendarTree.CurrentNode.Tag(24)))

        End If

    End Sub

End Class
