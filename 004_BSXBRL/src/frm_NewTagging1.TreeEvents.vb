' Handles the account tree grid, the HTML editor and the action button of the tagging form. When a
' tree edit ends, a changed statement/note value on a row with an overall flag is validated and
' saved, or the overall comment cell is reset to _lastValue. Moving the current cell, or pressing
' Tab, applies one row test. Rows that pass get their value cell or row unlocked for direct
' editing; other rows are recorded in _selectedRowIndex and routed to the Save button with the
' HTML editor hidden. The action button, after a Yes, removes the user's temp HTML file and then
' calls ImportWordDocument.
Imports BSXBRL.clsNewTagging

Partial Public Class frm_NewTagging1
    Inherits System.Windows.Forms.Form

    ''17-03-2022
    ''17-03-2022

    Public Delegate Sub DoProcess()

    ''' <summary>
    ''' Despite its name, this runs when a tree cell edit ends. Nothing is saved unless the
    ''' statement/note value differs from _lastValue and the overall flag cell is non-empty. A
    ''' failed ValidateEntry puts _lastValue back into the overall comment cell and stops before any
    ''' save.
    ''' </summary>
    Private Sub OnTreeCellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles AccountTree.CellEndEdit
        Value_frmCtrl = ""
        If _lastValue <> CStr(Common_Procedures.Rnd_Text(AccountTree.CurrentNode.Cells(ac_StmtNoteVal).Value)) And CStr(Common_Procedures.Rnd_Text(AccountTree.CurrentNode.Cells(ac_IsOverall).Value)) <> "" Then
            If ValidateEntry(CStr(Common_Procedures.Rnd_Text(AccountTree.CurrentNode.Cells(ac_IsOverall).Value))) = False Then
                Common_Procedures.Esc_Edit_TreeCell(AccountTree.CurrentNode.Cells(ac_OverallComment), _lastValue)
                Exit Sub
            End If

            ' Val turns a blank or non-numeric row index cell into 0 before CLng.
            Call SaveNodeValue(CLng(Val(CStr(AccountTree.CurrentNode.Cells(ac_RowIndx).Value))), CStr(AccountTree.CurrentNode.Cells(ac_IsOverall).Value), CStr(Common_Procedures.Rnd_Text(AccountTree.CurrentNode.Cells(ac_StmtNoteVal).Value)), "")

            ' The overall comment cell is unlocked only after the save call has run.
            With AccountTree.CurrentNode.Cells(ac_OverallComment)
                .ReadOnly = False
            End With
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens unless the user answers Yes. Any exception during the delete or the import
    ''' is caught and its message is shown to the user.
    ''' </summary>
    Private Sub OnActClick(sender As Object, e As System.EventArgs) Handles btn_Act.Click

        Try

            If System.Windows.Forms.DialogResult.Yes = MessageBox.Show(MsgInfo.MsgInfo9, MsgInfo.MsgInfo0, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then
                ' The temp file is named after AppSettings.UserName under the application's TEMP
                ' folder; testing for it first means a missing file is not an error.
                If System.IO.File.Exists(Application.StartupPath & "\TEMP\" & App.AppSettings.UserName & ".htm") Then
                    System.IO.File.Delete(Application.StartupPath & "\TEMP\" & App.AppSettings.UserName & ".htm")
                End If

                ImportWordDocument()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, MsgInfo.MsgInfo0, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub OnTreeCurrentChanged(sender As Object, e As System.EventArgs) Handles AccountTree.CurrentCellChanged

        ' The current cell is locked first, and only rows passing the test below get their value
        ' cell unlocked. A row passes when its overall flag differs from the upper-cased
        ' InstanceType and its line-items flag differs from "FALSE". And evaluates both cells even
        ' when the first test fails.
        AccountTree.CurrentCell.ReadOnly = True
        If Trim(CStr(AccountTree.CurrentNode.Cells(ac_IsOverall).Value)) <> UCase(InstanceType.ToString()) _
                   And Trim(CStr(AccountTree.CurrentNode.Cells(ac_IsLineItems).Value)) <> UCase(False.ToString()) Then
            AccountTree.CurrentNode.Cells(ac_Value).ReadOnly = False
            Common_Procedures.Set_or_Remove_MandatoryMark(AccountTree, AccountTree.CurrentNode.Cells(ac_Value))
            Exit Sub
        End If
        ''17-03-2022
        _selectedRowIndex = AccountTree.CurrentRow.Index
        btn_Save.Visible = True
        HtmlEditorControl1.Visible = False
        Dim bl_Edit As Boolean
        bl_Edit = CheckFrmEdit(HtmlEditorControl1)
        ''17-03-2022


    End Sub

    Private Sub OnTreeKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles AccountTree.KeyDown
        ' Tab runs the same row test as a current-cell change, but unlocks the whole row and calls
        ' OnCellMouseDown with no sender or event arguments.
        If e.KeyCode = Keys.Tab Then
            AccountTree.CurrentCell.ReadOnly = True
            If Trim(CStr(AccountTree.CurrentNode.Cells(ac_IsOverall).Value)) <> UCase(InstanceType.ToString()) _
                       And Trim(CStr(AccountTree.CurrentNode.Cells(ac_IsLineItems).Value)) <> UCase(False.ToString()) Then
                AccountTree.CurrentRow.ReadOnly = False
                OnCellMouseDown(Nothing, Nothing)
            Else
                ''17-03-2022
                _selectedRowIndex = AccountTree.CurrentRow.Index
                btn_Save.Visible = True
                HtmlEditorControl1.Visible = False
                Dim bl_Edit As Boolean
                bl_Edit = CheckFrmEdit(HtmlEditorControl1)
                ''17-03-2022
            End If
        End If
    End Sub

    Private Sub OnHtmlKeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles HtmlEditorControl1.KeyUp
        If e.Control And e.KeyCode = Keys.V Then
        End If
    End Sub

End Class
