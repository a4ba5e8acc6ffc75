Imports DevExpress.XtraSpreadsheet
Imports System.IO
Imports Microsoft.Office.Interop
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraBars.Docking
Imports System.Data.OleDb
Imports RemoteClass
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the sheet layout from the first row of TBL_TAXONOMYSHEET, which throws if that table
    ''' is empty. Val turns non-numeric or blank text into 0. ColumnOffset moves the second tagged
    ''' value and its address in the cell-tagging code, and LabelCol is where the label lookup
    ''' starts.
    ''' </summary>
    Private Sub LoadSettings()
        Dim row As DataRow = ModelDataSet.Tables("TBL_TAXONOMYSHEET").Rows(0)
        ColumnOffset = CInt(Val(row("COL_SHEETCOLUMN")))
        AfRw = CInt(Val(row("COL_SHEETROW")))
        LabelCol = CInt(Val(row("COL_LABELCOLUMN")))
        ' LvlOfRounding selects one IndentLevel and TabWidth pair. The first two constants share a
        ' branch. If no constant matches, both settings keep the values they already had.
        LvlOfRounding = AppSettings.ItemCount
        If Val(LvlOfRounding) = ManifestKeyHolder.GetConstant(255092) Or Val(LvlOfRounding) = ManifestKeyHolder.GetConstant(255100) Then
            AppSettings.IndentLevel = ManifestKeyHolder.GetInt(255108)
            AppSettings.TabWidth = ManifestKeyHolder.GetInt(255112)
        ElseIf Val(LvlOfRounding) = ManifestKeyHolder.GetConstant(255116) Then
            AppSettings.IndentLevel = ManifestKeyHolder.GetInt(255124)
            AppSettings.TabWidth = ManifestKeyHolder.GetInt(255128)
        ElseIf Val(LvlOfRounding) = ManifestKeyHolder.GetConstant(255132) Then
            AppSettings.IndentLevel = ManifestKeyHolder.GetInt(255140)
            AppSettings.TabWidth = ManifestKeyHolder.GetInt(255144)
        ElseIf Val(LvlOfRounding) = ManifestKeyHolder.GetConstant(255148) Then
            AppSettings.IndentLevel = ManifestKeyHolder.GetInt(255156)
            AppSettings.TabWidth = ManifestKeyHolder.GetInt(255160)
        ElseIf Val(LvlOfRounding) = ManifestKeyHolder.GetConstant(255164) Then
            AppSettings.IndentLevel = ManifestKeyHolder.GetInt(255172)
            AppSettings.TabWidth = ManifestKeyHolder.GetInt(255176)
        ElseIf Val(LvlOfRounding) = ManifestKeyHolder.GetConstant(255180) Then
            AppSettings.IndentLevel = ManifestKeyHolder.GetInt(255188)
            AppSettings.TabWidth = ManifestKeyHolder.GetInt(255192)
        End If
    End Sub

    ''' <summary>
    ''' Invoke blocks the calling thread until UpdateStatusLoop returns, which happens only after
    ''' _isFootNoteChecked turns false.
    ''' </summary>
    Private Sub RunSafely()
        If Me.InvokeRequired Then
            Dim result As Object = Me.Invoke(New ProgressCallback(AddressOf UpdateStatusLoop))
        Else
            UpdateStatusLoop()
        End If
    End Sub

    ''' <summary>
    ''' Blinks Label2 every 500 ms while the flag is set. DoEvents lets the form repaint and run
    ''' other handlers, one of which must clear the flag. Without it the UI thread would stay in
    ''' this loop for good.
    ''' </summary>
    Private Sub UpdateStatusLoop()
        While _isFootNoteChecked
            If Not Label2.Visible Then
                Label2.Visible = True
            Else
                Label2.Visible = False
            End If
            Application.DoEvents()
            System.Threading.Thread.Sleep(500)
        End While
    End Sub

    Public Sub SendOption1()
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    End Sub

    Public Sub sendoption(ByVal FilePath As String, ByVal DocId As Integer)
        Try
            ' The id is stored before the load is tried, so the cell address builders use it even
            ' when loading fails.
            _cellRefSeed = DocId
            Try
                Dim loaded As Boolean = Spreadsheet.LoadDocument(FilePath)
                Dim path() As String = Nothing
                Dim pth As String = String.Empty
                Dim img As String = String.Empty
                ' When the direct load fails, the file name is split on dots to derive a converted
                ' file path (pth) and a companion file (img).
                If Not loaded Then
                    path = FilePath.Split(".")
                    ' Padding to four entries keeps path(2) and path(3) in range. The added
                    ' entries are Nothing and join as empty text. For example, three parts give
                    ' path(3) = Nothing, so img becomes ".".
                    If path.Length < 4 Then ReDim Preserve path(3)
                    If Trim(path(0)) = "Template" Then
                        pth = Trim(path(1) & "\")
                        img = Trim(path(2) & ".")
                    Else
                        pth = Trim(path(0) & "Template" & path(2))
                        img = Trim(path(3) & ".")
                    End If
                    ' Old output files are deleted only when img exists and the second part is not
                    ' "Template".
                    If File.Exists(Trim(img)) And Trim(path(1)) <> "Template" Then
                        File.Delete(Trim(img))
                        File.Delete(Trim(pth))
                    End If
                    ' Runs WinTransform.exe from the startup folder with the quoted file path and
                    ' waits for it to exit. A failed Start lands in the inner Catch.
                    Dim x As New ProcessStartInfo
                    x.FileName = Application.StartupPath & "\WinTransform.exe"
                    x.Arguments = Chr(34) & StringConverter2.AsString(FilePath) & Chr(34)
                    Dim zipcall As New System.Diagnostics.Process
                    zipcall.StartInfo = x
                    Dim started As Boolean = zipcall.Start()
                    zipcall.WaitForExit()

                    ' Only a file produced by the converter is loaded and uploaded. The
                    ' parameter-filled command is serialized and sent with the insert command for
                    ' the current document id.
                    If File.Exists(Trim(pth)) Then
                        Dim Chkvr As Boolean = Spreadsheet.LoadDocument(Trim(pth))
                        Dim cmd As New OleDbCommand
                        Dim img1() As Byte = SessionState.ToBytes(Base64Encoder.Encode(Trim(pth)))
                        Dim parimg As OleDbParameter = cmd.Parameters.AddWithValue("@img", Trim(pth))
                        ' InStrRev returns 0 when the separator is absent, so Mid starts at 1 and
                        ' the whole path is used as the file name.
                        Dim parpid As OleDbParameter = cmd.Parameters.AddWithValue("@file", Mid(Trim(pth), InStrRev(Trim(pth), ManifestDataHolder.GetString2(3019)) + 1))
                        Dim parimg1 As OleDbParameter = cmd.Parameters.AddWithValue("@data", img1)
                        Dim parpth As OleDbParameter = cmd.Parameters.AddWithValue("@path", "C:/Documents and Settings/user/My Documents/Temp/")
                        ' The connection is initialised before the insert runs.
                        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, Application.StartupPath, ManifestKeyHolder.GetInt(255268))
                        Dim i1 As Integer = _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "VCH_INSERTTEMPLATEDOCUMENT " & _cellRefSeed, AppSettings.LastMessage, SessionState.ToBytes(cmd))
                    End If
                End If
                ' These run whether or not any load succeeded.
                Spreadsheet.Dock = System.Windows.Forms.DockStyle.None
                Spreadsheet.Refresh()

            Catch ex As Exception
                Dim i As DialogResult = MessageBox.Show("No Template Found" & vbCrLf & ex.Message)

            End Try
        Catch ex As Exception
            Dim i As DialogResult = MessageBox.Show("PROGRAM NOT INSTALLED PROPERLY WinTransform " & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub SubmitTagging()
        Try
            ' A result above 0 counts as success. Only then is TBL_COMPANYSTARTDATE cleared and
            ' reloaded.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "CMN_UPDATEDOCTYPE  " & vbTab & SessionState.ToStr(_sqlText) & ", " & SessionState.ToStr(_connectionText) & ManifestDataHolder.GetString2(286016), AppSettings.LastMessage, Nothing)) > 0 Then
                ModelDataSet.Tables("TBL_COMPANYSTARTDATE").Clear()
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, "SELECT * FROM TBL_COMPANYSTARTDATE", AppSettings.LastMessage, ModelDataSet, "TBL_COMPANYSTARTDATE")
                Dim s As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(359456))
            Else
                Dim c As DialogResult = MessageBox.Show("DataBase Not Updated." & AppSettings.LastMessage)
            End If
        Catch ex As Exception
            Dim i As DialogResult = MessageBox.Show("DataBase Not Updated.")
        End Try
        ' Both texts are reset on every path, including failure, so the caller must set them again
        ' before the next submit.
        _sqlText = ""
        _connectionText = ""
    End Sub

    Private Sub RefreshTaggingRows()
        Try
            Dim ds As DataTable = ModelDataSet.Tables("TBL_ROUNDINGFLAG")
            ' Filters rows by the current document id and the selected sheet name, both quoted
            ' inside the filter expression.
            Dim dr() As DataRow = ds.Select("COL_DOCUMENTID='" & _cellRefSeed & "' AND COL_DOCUMENTSHEETDESCRIPTION='" & CStr(cmb_Name.ItemData1(cmb_Name.ItemIndex)) & "'")
            For Each row As DataRow In dr
                ' Each matching row clears the range for its attribute id, using its own rounding
                ' flag. Any exception ends the loop silently, and ranges already cleared stay
                ' cleared.
                ClearCellRange(CStr(row("COL_ATTRIBUTEID")), CDbl(SessionState.Clean(row("COL_ROUNDINGFLAG"))))
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReadCurrentNodeCells(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles tgv_Taxonomy.NodeExpanding
        ' Reads from CurrentNode rather than from the node named in e. Each value is cleaned and
        ' normalized before it is stored as text.
        SelectedNodeKey = StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(255336)).Value)))
        SelectedNodeName = StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(255340)).Value)))
        SelectedNodeValue = StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(255344)).Value)))
    End Sub

End Class
