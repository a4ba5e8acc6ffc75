' Edits the footnote for a selected standard detail code and model year in an HTML editor. It
' saves the note either to the TRAIL_FOOT_NOTE table through a remote server, or back to the
' caller as a delimited string. A caller first runs a SendOption overload, and optionally
' editflag, to set the code, year, calling form name, edit mode and display type. Load then picks
' the Save or Select caption from the display type. After a successful database write, a
' changed-footnote flag is set on one open calling form and the form closes.
Option Explicit On
Imports Microsoft.ConsultingServices.HtmlEditor
Imports App

Public Class frm_AddTrailFootNote
    ''' <summary>
    ''' Detail code used as STD_DTL_CDE in every query and as the first part of the string returned
    ''' in Select mode.
    ''' </summary>
    Dim SELECTED_NODE As String
    Dim SELECTED_TREE_NODE As AdvancedDataGridView.TreeGridNode
    Dim MDL_YR_FF As String
    Dim note_tag As String
    ''' <summary>
    ''' "Edit" selects the delete-then-insert path; any other value selects the length-checked
    ''' insert.
    ''' </summary>
    Dim edit_note As String = ""
    Dim MDL_YR As Decimal
    Dim note_data As String = ""

    Dim RemoteFile As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Display type; 2 switches the form to Select mode, which returns the text instead of saving
    ''' it.
    ''' </summary>
    Dim no_note As Integer = 0
    ''' <summary>
    ''' Name of the calling form; "DOCT_DAT" sends the saved flag to frmCoverpg instead of the
    ''' registered forms.
    ''' </summary>
    Dim frm_name As String = ""


    ''' <summary>
    ''' Tints the editor light yellow when the passed text has any non-blank character; blank text
    ''' leaves the colour unchanged.
    ''' </summary>
    Public Sub setclr(ddta As String)
        If Microsoft.VisualBasic.Len(Trim(ddta)) > 0 Then
            HtmlEditorControl1.BackColor = Color.LightYellow
        End If
    End Sub

    ''' <summary>
    ''' no_note is set only by the second SendOption overload, and only value 2 bypasses the
    ''' database.
    ''' </summary>
    Private Sub Save_Notes(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        If no_note = 2 Then
            SaveNote()
        Else
            SaveTrailNote()
        End If

    End Sub
    ''' <summary>
    ''' Stores the mode and the existing note. With no existing note and text on the clipboard, the
    ''' editor is cleared; otherwise the stored HTML is loaded.
    ''' </summary>
    Public Sub editflag(ByVal edit_note As String, ByVal note_data As String)
        Me.edit_note = edit_note
        Me.note_data = note_data
        If Trim(note_data) = "" And Trim(Clipboard.GetText()) <> "" Then
            HtmlEditorControl1.InnerText = ""
            Dim b As Boolean = HtmlEditorControl1.IsDirty
        Else
            HtmlEditorControl1.SetHtml(note_data)
        End If
    End Sub
    Private Sub SaveTrailNote()
        Dim notdet As String
        Dim notdata_rend As String
        Dim cmd As OleDbCommand
        Dim num_of_char As Integer
        ' Edit mode replaces the note: every row for this code and year is deleted first, then at
        ' most one row is inserted.
        If edit_note = "Edit" Then
            Try
                notdet = Trim(SessionState.Clean(HtmlEditorControl1.GetText))
                notdata_rend = SessionState.Clean(HtmlEditorControl1.GetHTML)
                cmd = New OleDbCommand

                RemoteFile.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Get_Database_Password(), 1800)
                ' The code has its single quotes doubled before it is concatenated into the SQL;
                ' the year is concatenated as it is.
                Dim a As Integer = CInt(RemoteFile.ExecuteNonQueryNew(AppSettings.Connection, "Delete from TRAIL_FOOT_NOTE where STD_DTL_CDE='" & Replace(SessionState.ToStr(SELECTED_NODE), "'", "''") & "' And dtl_yyr=" & MDL_YR, AppSettings.ConnectionStatus, Nothing))

                ' With blank editor HTML no insert follows, so the delete above leaves the code
                ' without a footnote before the form closes.
                If Trim(notdata_rend) <> "" Then
                    ' Values are added in the same order as the column list: dtl_rend gets the
                    ' plain text, FF_RND_VAL the HTML, ins_gmt the constant 999, usr_id
                    ' AppSettings.Original and chng_gmt AppSettings.Current.
                    cmd.CommandText = "insert into TRAIL_FOOT_NOTE (STD_DTL_CDE,dtl_rend,dtl_yyr,ins_gmt,usr_id,chng_gmt,FF_RND_VAL) values(@tcon1,@tcon2,@tcon3,@tcon4,@tcon5,@tcon6,@tcon7)"


                    Dim st_Name As OleDbParameter = cmd.Parameters.Add("@tcon1", SELECTED_NODE)
                    Dim l_st_Value As OleDbParameter = cmd.Parameters.Add("@tcon2", notdet)
                    Dim doct_name As OleDbParameter = cmd.Parameters.Add("@tcon3", MDL_YR)
                    Dim doct_value As OleDbParameter = cmd.Parameters.Add("@tcon4", 999)
                    Dim docd_value As OleDbParameter = cmd.Parameters.Add("@tcon5", AppSettings.Original)
                    Dim docm_value As OleDbParameter = cmd.Parameters.Add("@tcon6", AppSettings.Current)
                    Dim doca_value As OleDbParameter = cmd.Parameters.Add("@tcon7", SessionState.Clean(notdata_rend))

                    ' The write counts as successful when at least one row was affected or
                    ' ConnectionStatus is blank after the call.
                    If CInt(RemoteFile.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, SessionState.ConvertOleDbParameterToByte(cmd))) > 0 Or Trim(AppSettings.ConnectionStatus) = "" Then
                        ' Only the first matching branch runs: an ExcelForm that is not Nothing
                        ' but is disposed ends the chain, so later forms are not flagged.
                        If frm_name = "DOCT_DAT" Then
                            My.Forms.frmCoverpg.FutNteFlg = True
                        ElseIf FormRegistry.ExcelForm IsNot Nothing Then
                            If Not FormRegistry.ExcelForm.IsDisposed Then
                                FormRegistry.ExcelForm.FutNteFlg = True
                            End If
                        ElseIf FormRegistry.TagTrialForm IsNot Nothing Then
                            If Not FormRegistry.TagTrialForm.IsDisposed Then
                                FormRegistry.TagTrialForm.FutNteFlg = True
                            End If
                        ElseIf FormRegistry.CustomTaggingForm IsNot Nothing Then
                            If Not FormRegistry.CustomTaggingForm.IsDisposed Then
                                FormRegistry.CustomTaggingForm.FutNteFlg = True
                            End If
                        End If
                        closefun(Me)
                    Else
                        ' On failure the form stays open, so the user can try again.
                        Dim resutl As MsgBoxResult = MsgBox("Error when inserting !", MsgBoxStyle.Critical)
                    End If
                Else
                    closefun(Me)
                End If


            Catch ex As Exception
                ' Any exception, including a connection failure, shows this same message and
                ' leaves the form open.
                Dim result As MsgBoxResult = MsgBox("Error when inserting !", MsgBoxStyle.Critical)
            End Try
        Else
            ' New-note path: inserts without deleting, after checking the text length against
            ' dup_max_len for this code and year.
            Try
                Dim note_txt As String = Trim(SessionState.Clean(HtmlEditorControl1.GetText))
                Dim note_html As String = SessionState.Clean(HtmlEditorControl1.GetHTML)
                Dim tble_neload As DataSet = New DataSet
                Dim ins_cmd As OleDbCommand = New OleDbCommand
                Dim tb_lo As OleDbCommand = New OleDbCommand

                RemoteFile.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Get_Database_Password(), 1800)
                RemoteFile.GetDataSet(AppSettings.Connection, "Select converttonumeric(dup_max_len) from d_ga_std where STD_DTL_CDE='" & Replace(SessionState.ToStr(SELECTED_NODE), "'", "''") & "' And dtl_yyr=" & MDL_YR, AppSettings.ConnectionStatus, tble_neload, "")
                If tble_neload.Tables(0).Rows.Count > 0 Then
                    ' num_of_char stays 0 when the lookup returns no row; for example, a limit of
                    ' 500 with 620 characters of text stops the insert.
                    num_of_char = CInt(tble_neload.Tables(0).Rows(0).Item(0))
                End If
                ' A positive dup_max_len blocks the insert when the text is longer. A missing row or
                ' a zero value lets it proceed.
                If num_of_char > 0 AndAlso Microsoft.VisualBasic.Len(note_txt) > num_of_char Then
                    Dim resutl As MsgBoxResult = MsgBox("Text length exceeds Max Trail Note number -", MsgBoxStyle.Critical)
                Else
                    ins_cmd.CommandText = "insert into TRAIL_FOOT_NOTE (STD_DTL_CDE,dtl_rend,dtl_yyr,ins_gmt,usr_id,chng_gmt,FF_RND_VAL) values(@tcon1,@tcon2,@tcon3,@tcon4,@tcon5,@tcon6,@tcon7)"

                    Dim st_Name As OleDbParameter = ins_cmd.Parameters.Add("@tcon1", SELECTED_NODE)
                    Dim l_st_Value As OleDbParameter = ins_cmd.Parameters.Add("@tcon2", note_txt)
                    Dim doct_name As OleDbParameter = ins_cmd.Parameters.Add("@tcon3", MDL_YR)
                    Dim doct_value As OleDbParameter = ins_cmd.Parameters.Add("@tcon4", 999)
                    Dim docd_value As OleDbParameter = ins_cmd.Parameters.Add("@tcon5", AppSettings.Original)
                    Dim docm_value As OleDbParameter = ins_cmd.Parameters.Add("@tcon6", AppSettings.Current)
                    Dim doca_value As OleDbParameter = ins_cmd.Parameters.Add("@tcon7", SessionState.Clean(note_html))

                    If CInt(RemoteFile.ExecuteNonQueryNew(AppSettings.Connection, ins_cmd.CommandText, AppSettings.ConnectionStatus, SessionState.ConvertOleDbParameterToByte(ins_cmd))) > 0 Or Trim(AppSettings.ConnectionStatus) = "" Then
                        ' Unlike the edit path, this chain does not flag TagTrialForm.
                        If frm_name = "DOCT_DAT" Then
                            My.Forms.frmCoverpg.FutNteFlg = True
                        ElseIf FormRegistry.ExcelForm IsNot Nothing Then
                            If Not FormRegistry.ExcelForm.IsDisposed Then
                                FormRegistry.ExcelForm.FutNteFlg = True
                            End If
                        ElseIf FormRegistry.CustomTaggingForm IsNot Nothing Then
                            If Not FormRegistry.CustomTaggingForm.IsDisposed Then
                                FormRegistry.CustomTaggingForm.FutNteFlg = True
                            End If
                        End If
                        closefun(Me)
                    Else
                        Dim resutl As MsgBoxResult = MsgBox("Error when inserting !", MsgBoxStyle.Critical)
                    End If
                End If
            Catch ex As Exception
                Dim result As MsgBoxResult = MsgBox("Error when inserting !", MsgBoxStyle.Critical)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Hands the note back through AppSettings.ImportFormat as code~text~html. For example, code
    ''' "A1", text "abc" and HTML "&lt;p&gt;abc&lt;/p&gt;" give "A1~abc~&lt;p&gt;abc&lt;/p&gt;".
    ''' Blank HTML yields an empty string, and an exception also leaves it empty.
    ''' </summary>
    Private Sub SaveNote()
        Try
            AppSettings.ImportFormat = ""
            Dim notdet As String = Trim(SessionState.Clean(HtmlEditorControl1.GetText))
            Dim notdata_rend As String = SessionState.Clean(HtmlEditorControl1.GetHTML)
            If Trim(notdata_rend) = "" Then
                AppSettings.ImportFormat = ""
            Else
                AppSettings.ImportFormat = SELECTED_NODE & "~" & notdet & "~" & notdata_rend
            End If
            closefun(Me)
        Catch ex As Exception
            AppSettings.ImportFormat = ""
            SessionState.ShowError("Error : " & ex.Message)
            closefun(Me)
        End Try
    End Sub
    Private Sub Close_PopUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click

        closefun(Me)

    End Sub

    Public Sub Gettagname(ByVal tag_name As String, c_year As Double)

    End Sub

    ''' <summary>
    ''' Keeps the tree node and takes the code from the first element of its Tag unless a name is
    ''' supplied. It sets neither edit mode nor display type, so Save inserts a new note unless
    ''' editflag passes "Edit".
    ''' </summary>
    Public Sub SendOption(nd As AdvancedDataGridView.TreeGridNode, mdl_yyr As Decimal, Optional nme As String = "")
        SELECTED_TREE_NODE = nd
        If Trim(nme) = "" Then
            SELECTED_NODE = CStr(nd.Tag(0))
        Else
            SELECTED_NODE = nme
        End If
        MDL_YR = mdl_yyr
    End Sub


    ''' <summary>
    ''' Loads the given HTML into the editor, always switches to delete-then-insert mode and records
    ''' the display type that Load and Save read.
    ''' </summary>
    Public Sub SendOption(nme As String, mdl_yyr As Decimal, frm As String, data As String, Optional distyp As Integer = 0)
        frm_name = frm
        SELECTED_NODE = nme
        MDL_YR = mdl_yyr
        HtmlEditorControl1.SetHtml(data)
        edit_note = "Edit"
        no_note = distyp
    End Sub

    ''' <summary>
    ''' Returns column 1 of the node's parent; any exception, such as a missing parent, yields an
    ''' empty string.
    ''' </summary>
    Private Function GetnodeName(ByVal nd As AdvancedDataGridView.TreeGridNode) As String
        Dim val As String
        Try
            Dim lnode As Integer = 0
            Dim lnode2 As Integer = 1
            val = CStr(nd.Parent.Cells(lnode2).Value)
        Catch ex As Exception

            val = ""
        End Try
        Return val
    End Function

    ''' <summary>
    ''' Climbs from the node toward the root until it reaches a node whose parent's column 2 reads
    ''' "Unit", then returns that node's column 1. If the climb passes the root, the exception ends
    ''' it with an empty string.
    ''' </summary>
    Private Function GetnodeUnit(ByVal nd As AdvancedDataGridView.TreeGridNode) As String
        Dim val As String
        Dim ind As AdvancedDataGridView.TreeGridNode
        ind = nd
        Dim lnode As Integer = 0
        Dim lnode2 As Integer = 1
        ' The loop ends after one pass unless the Else branch has moved to the parent and
        ' continued.
        While True

            Try
                If ind.Parent.Cells(2).Value = "Unit" Then
                    val = CStr(ind.Cells(lnode2).Value)
                Else
                    ind = ind.Parent
                    Continue While
                End If
            Catch ex As Exception
                val = ""
            End Try
            Exit While
        End While

        Return val
    End Function

    ''' <summary>
    ''' Clears the changed-footnote flag on ExcelForm, or else on CustomTaggingForm, before any save
    ''' sets it again. The caption depends on no_note, so SendOption must run before the form is
    ''' shown.
    ''' </summary>
    Private Sub frm_AddTrailFootNote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If FormRegistry.ExcelForm IsNot Nothing Then
            If Not FormRegistry.ExcelForm.IsDisposed Then
                FormRegistry.ExcelForm.FutNteFlg = False
            End If
        ElseIf FormRegistry.CustomTaggingForm IsNot Nothing Then
            If Not FormRegistry.CustomTaggingForm.IsDisposed Then
                FormRegistry.CustomTaggingForm.FutNteFlg = False
            End If
        End If
        Dim s As Boolean = HtmlEditorControl1.IsDirty
        If no_note = 2 Then
            btn_Save.Text = "Select"
        Else
            btn_Save.Text = "Save"
        End If
    End Sub

End Class
