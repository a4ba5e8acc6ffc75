''' <summary>
''' The program's small "gen_" helpers (Frm_Word, frm_TagTrial): show, hide, dock, read and set
''' controls, open documents in the editor controls, debug lines, the wait cursor and a step counter.
''' </summary>
Public Module General
    Public Enum enmBlinkColor
        White
        Blue
    End Enum

    Private _progressValue, _progressMax As Integer

    Public Sub gen_SetHidden(ByVal ctrl As Control, ByVal hidden As Boolean)
        ctrl.Visible = Not hidden
    End Sub
    Public Sub gen_setWindowState(ByVal frm As Form, ByVal state As FormWindowState)
        frm.WindowState = state
    End Sub
    Public Sub gen_ColumnVisibility(ByVal column As DataGridViewColumn, ByVal visible As Boolean)
        column.Visible = visible
    End Sub
    Public Sub gen_SetDock(ByVal ctrl As Control, ByVal dock As Integer)
        ctrl.Dock = CType(dock, DockStyle)
    End Sub
    Public Function gen_GetText(ByVal ctrl As Control) As String
        Return ctrl.Text
    End Function
    Public Sub gen_SetText(ByVal ctrl As Control, ByVal text As String)
        ctrl.Text = text
    End Sub
    Public Sub gen_Debug(ByVal message As String)
        Debug.WriteLine(message)
    End Sub
    ''' <summary>The caller's type and method, as the start of a debug line.</summary>
    Public Function gen_GetMethodName(ByVal caller As Object) As String
        Return caller.GetType().Name & "." & New StackFrame(1).GetMethod().Name & " : "
    End Function
    ''' <summary>With a control, shows the wait cursor on it; without one, ends the wait.</summary>
    Public Sub gen_EnableWait(Optional ByVal ctrl As Control = Nothing)
        If ctrl Is Nothing Then
            Cursor.Current = Cursors.Default
            Application.UseWaitCursor = False
        Else
            ctrl.Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
        End If
    End Sub
    Public Function gen_MsgBox(ByVal message As String) As MsgBoxResult
        Return MsgBox(message)
    End Function
    Public Function gen_GetTempPath_User() As String
        Return IO.Path.GetTempPath()
    End Function
    Public Function gen_ReplaceSpecChars(ByVal name As String) As String
        For Each c As Char In IO.Path.GetInvalidFileNameChars()
            name = name.Replace(c, "_"c)
        Next
        Return name
    End Function
    Public Function gen_AppendQuotes(ByVal value As Object) As String
        Return "'" & CStr(value) & "'"
    End Function
    ''' <summary>A command's parameters as the remote server's ExecuteNonQueryNew reads them.</summary>
    Public Function gen_ObjectToByteArray(ByVal cmd As Object) As Byte()
        Return SessionState.SerializeParameters(cmd)
    End Function
    Public Function gen_OpenFileDialog() As OpenFileDialog
        Return New OpenFileDialog()
    End Function
    Public Function gen_ShowDialog(ByVal dialog As CommonDialog) As DialogResult
        Return dialog.ShowDialog()
    End Function
    Public Function gen_GetFileName(ByVal dialog As FileDialog) As String
        Return dialog.FileName
    End Function
    Public Function gen_OpenWordDocumentInDevEx(ByVal editor As DevExpress.XtraRichEdit.RichEditControl, ByVal path As String) As Boolean
        Try
            editor.LoadDocument(path)
            Return True
        Catch ex As Exception
            gen_Debug(ex.Message)
            Return False
        End Try
    End Function
    Public Function gen_OpenSpreadSheetInDevEx(ByVal editor As DevExpress.XtraSpreadsheet.SpreadsheetControl, ByVal path As String) As Boolean
        Try
            Return editor.LoadDocument(path)
        Catch ex As Exception
            gen_Debug(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>The editor's current document.</summary>
    Public Function gen_CurDcPg(ByVal editor As DevExpress.XtraRichEdit.RichEditControl) As Object
        Return editor.Document
    End Function
    Public Sub gen_SetProgress(ByVal value As Integer, ByVal max As Integer)
        _progressValue = value
        _progressMax = max
    End Sub
    ''' <summary>Advances the counter set by gen_SetProgress and shows where it stands in the status text.</summary>
    Public Sub gen_ProgressStep(ByVal text As String, ByVal [step] As Integer, ByVal count As Integer)
        _progressValue += [step] * count
        AppSettings.StatusText = text & " (" & _progressValue & "/" & _progressMax & ")"
        Application.DoEvents()
    End Sub
End Module
