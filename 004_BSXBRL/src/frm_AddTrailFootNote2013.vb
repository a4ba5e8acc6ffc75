Imports BSXBRL.XbrlMain
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports WebControlCS.RegionControl
''' <summary>
''' A form that edits one footnote's HTML for a tag and year and writes it through cRemoteServer.
''' Callers set it up first with a SendOption overload, and with editflag for the edit path, because
''' Fun_Save reads NodeItemTitle, yyr and edit_flag.
''' </summary>
Public Class frm_AddTrailFootNote2013
    Private NodeItemTitle As String
    Dim nodeitem As TreeGridNode
    Dim tag_name_p As String
    Dim tag_name_m As String
    ''' <summary>
    ''' Chooses the save path. "NEW" runs the first branch of Fun_Save; any other value runs the
    ''' branch that first reads maxid and checks it against IDLimit.
    ''' </summary>
    Dim edit_flag As String = ""
    Dim note_data As String = ""
    Dim yyr As Decimal
    Private cRemoteServer As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Only the string SendOption overload sets this. When it is "IFRS", a successful save clears
    ''' MstFrm.FutNteFlg instead of the Excel or tag-trial form's flag.
    ''' </summary>
    Dim frm_type As String = ""
    ''' <summary>
    ''' Turns the editor red when the trimmed text is longer than gs_IDLimit. With a limit of 10, a
    ''' 12-character value colours it; nothing here sets the colour back.
    ''' </summary>
    Sub setclr(ddta As String)
        If Len(Trim(ddta)) > gs_IDLimit Then
            HtmlEditorControl1.BackColor = Color.Red
        End If
    End Sub
    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Call Fun_Save()
    End Sub
    ''' <summary>
    ''' Stores the mode and the existing note, and loads that note into the editor so the edit path
    ''' opens with the saved HTML.
    ''' </summary>
    Public Sub editflag(ByVal edit_note As String, ByVal note_data As String)
        edit_flag = edit_note
        Me.note_data = note_data
        Me.HtmlEditorControl1.BodyHtml = note_data
    End Sub
    Private Sub Fun_Save()
        Dim maxid As Integer
        Dim no_data As String

        Dim fut_ref As String
        If edit_flag = "NEW" Then
            Try

                no_data = Trim(Clean(Me.HtmlEditorControl1.BodyHtml))
                fut_ref = Clean(Me.HtmlEditorControl1.Text)
                Dim cmd As New OleDbCommand
                cRemoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, gs_user_ID, 0)
                ' Runs a statement built from the tag title and year on the same connection before
                ' the save statement.
                Dim hdResult As Integer = CInt(cRemoteServer.ExecuteNonQueryNew(Connection, "" & ToStr(NodeItemTitle) & "" & CStr(yyr), ConnectionStatus, Nothing))

                ' When the editor holds no plain text, the form closes without the second write.
                If Trim(fut_ref) <> "" Then

                    cmd.CommandText = ""

                    Dim FuNte_NmeT_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@TAG_NAME", NodeItemTitle)
                    Dim NoteData_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@NOTE_DTA", no_data)
                    Dim DocIDT_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@DOC_ID", yyr)
                    ' OleDb binds parameters by position, not by name, so this order must match
                    ' the placeholders in the command text.
                    Dim PichTyp_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@PIDTy", 2)
                    Dim LstDte_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@LDte", Original)
                    Dim LstUsr_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@LUsr", Current)
                    Dim Pichld_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@Pichld", Clean(fut_ref))
                    Dim ncnt As Integer = CInt(cRemoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, cmdtoSqlargs(cmd)))

                    ' Counts as success when rows were affected or the status is blank. It then
                    ' clears the FutNteFlg that the Load handler or the caller set on the owning
                    ' form.
                    If ncnt > 0 Or Trim(ConnectionStatus) = "" Then
                        If frm_type = "IFRS" Then

                            MstFrm.FutNteFlg = False
                        Else
                            ' ExcelForm takes precedence. TagTrialForm is only considered when
                            ' ExcelForm is Nothing, and each form is skipped when CheckFormCls
                            ' returns True for it.
                            If ExcelForm IsNot Nothing Then
                                If Not CheckFormCls(ExcelForm) Then

                                    ExcelForm.FutNteFlg = False
                                End If
                            Else
                                If TagTrialForm IsNot Nothing Then
                                    If Not CheckFormCls(TagTrialForm) Then

                                        TagTrialForm.FutNteFlg = False
                                    End If
                                End If
                            End If
                        End If

                    End If

                    ' In this branch the form closes after the write whether or not it succeeded.
                    Me.Close()
                Else
                    Me.Close()
                End If

            Catch ex As Exception
                Dim msg As MsgBoxResult
                msg = MsgBox("", MsgBoxStyle.OkOnly)
            End Try
        Else
            Try

                no_data = Trim(Clean(Me.HtmlEditorControl1.BodyHtml))
                fut_ref = Clean(Me.HtmlEditorControl1.Text)
                Dim myDataset As New DataSet
                Dim cmd As New OleDbCommand
                Dim cmd2 As New OleDbCommand
                cRemoteServer.InitialiseConn(Connection, ConnectionString & SourcePath, gs_user_ID, 1)
                ' The first column of the first row becomes maxid. With no rows, maxid stays 0 and
                ' the save goes ahead.
                Call cRemoteServer.GetDataSet(Connection, "" & ToStr(NodeItemTitle) & "" & CStr(yyr), ConnectionStatus, myDataset, "ROWOF")
                If myDataset.Tables(0).Rows.Count > 0 Then
                    maxid = CInt(myDataset.Tables(0).Rows(0).Item(0))
                End If

                ' Refuses to save when maxid exceeds IDLimit. With IDLimit 50, a value of 51 shows
                ' the message and writes nothing, while 50 goes on to save.
                If maxid > IDLimit Then

                    Dim msg As MsgBoxResult
                    msg = MsgBox("", MsgBoxStyle.OkOnly)
                Else
                    cmd.CommandText = ""

                    Dim FuNte_NmeT_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@TAG_NAME", NodeItemTitle)
                    Dim NoteData_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@NOTE_DTA", no_data)
                    Dim DocIDT_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@DOC_ID", yyr)
                    Dim PichTyp_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@PIDTy", 2)
                    Dim LstDte_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@LDte", Original)
                    Dim LstUsr_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@LUsr", Current)
                    Dim Pichld_p As OleDbParameter = sqlcmdaddparameter(cmd.Parameters, "@Pichld", Clean(fut_ref))

                    Dim ncnt As Integer = CInt(cRemoteServer.ExecuteNonQueryNew(Connection, cmd.CommandText, ConnectionStatus, cmdtoSqlargs(cmd)))

                    ' Unlike the NEW branch, this branch closes only on success and only touches
                    ' ExcelForm. On failure the form stays open with a message.
                    If ncnt > 0 Or Trim(ConnectionStatus) = "" Then
                        If frm_type = "IFRS" Then

                            MstFrm.FutNteFlg = False
                        ElseIf ExcelForm IsNot Nothing Then
                            If Not CheckFormCls(ExcelForm) Then

                                ExcelForm.FutNteFlg = False
                            End If


                        End If
                        Me.Close()

                    Else
                        Dim msg As MsgBoxResult
                        msg = MsgBox("", MsgBoxStyle.OkOnly)

                    End If

                End If

            Catch ex As Exception
                Dim msg As MsgBoxResult
                msg = MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            End Try


        End If
    End Sub
    Private Sub bt_close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click

        Me.Close()
    End Sub


    Public Sub Gettagname(ByVal tag_name As String, ByVal c_year As Double)

    End Sub
    ''' <summary>
    ''' The tree-node overload takes the title from the node's second cell and the two tag names
    ''' from its ancestors. It leaves frm_type and edit_flag unchanged.
    ''' </summary>
    Public Sub SendOption(nd As TreeGridNode, mdl_yyr As Decimal)

        nodeitem = nd
        NodeItemTitle = CStr(nd.Cells(1).Value)
        tag_name_p = Fun_GetFrmType(nd)
        tag_name_m = Fun_GetPCL(nd)
        yyr = mdl_yyr
    End Sub
    ''' <summary>
    ''' Always puts the form into the NEW path and preloads the editor with the given HTML.
    ''' </summary>
    Public Sub SendOption(ByVal nme As String, ByVal mdl_yyr As Decimal, ByVal frm As String, ByVal data As String)

        frm_type = frm
        NodeItemTitle = nme
        yyr = mdl_yyr
        Me.HtmlEditorControl1.BodyHtml = data
        edit_flag = "NEW"
    End Sub

    ''' <summary>
    ''' Returns the parent's third cell, or an empty string if the node has no parent or the read
    ''' throws.
    ''' </summary>
    Private Function Fun_GetPCL(ByVal nd As TreeGridNode) As String
        Dim result As String
        Try
            Dim col As Integer = 0
            col = 2
            result = CStr(nd.Parent.Cells(col).Value)
        Catch ex As Exception
            result = ""
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Climbs until the parent's first cell is empty, then returns the current node's first cell.
    ''' For leaf → "A" → root with a blank first cell, the loop moves to "A" and returns "A". Any
    ''' exception, for example at a node without a parent, gives an empty string.
    ''' </summary>
    Private Function Fun_GetFrmType(ByVal nd As TreeGridNode) As String
        Dim result As String
        Dim node As TreeGridNode = nd
        Dim col As Integer = 0
        col = 0
        Do
            Try
                If node.Parent.Cells(0).Value = "" Then
                    result = CStr(node.Cells(col).Value)
                Else
                    node = node.Parent
                    Continue Do
                End If
            Catch ex As Exception
                result = ""
            End Try
            Exit Do
        Loop
        Return result
    End Function

    ''' <summary>
    ''' Sets the Excel form's flag while this form is open. Fun_Save clears it after a successful
    ''' write.
    ''' </summary>
    Private Sub frm_AddTrailFootNote_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ExcelForm IsNot Nothing Then
            If Not CheckFormCls(ExcelForm) Then

                ExcelForm.FutNteFlg = True
            End If
        End If
    End Sub

End Class
