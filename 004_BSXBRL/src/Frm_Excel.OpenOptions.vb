' Sets up an Excel-viewing form: it shows year columns based on country flags, loads layout
' settings from a settings row, blinks a status label while a flag is set, and opens a document.
' When FileDat.IsFileExcel rejects the chosen file, sendoption exports it to .xls through
' ExcelControl and runs RDW.exe on it, waiting until it exits. It then writes the resulting file's
' bytes into the FilePath row for the document id and deletes the temporary file. Every path ends
' by docking Spreadsheet into Window. _docId, _isExpanding and the shared AppSettings and offset
' fields carry state between these methods.
Imports System.Data.OleDb
Imports System.IO
Imports RemoteClass
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With gCountry "KSA" the flags C2KSA and CSKSA are used, and otherwise C2 and CS1. A column
    ''' is shown only when its flag equals 1; any other value hides it.
    ''' </summary>
    Public Sub SetYearCol()
        If gCountry = "KSA" Then
            clm_PPrvYear.Visible = IIf(C2KSA = 1, True, False)
            clm_pprvYear1.Visible = IIf(CSKSA = 1, True, False)
        Else
            clm_PPrvYear.Visible = IIf(C2 = 1, True, False)
            clm_pprvYear1.Visible = IIf(CS1 = 1, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Any exception here is reported through SessionState.ShowError, so callers never see a
    ''' failure and fields assigned before the error keep their new values.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            Dim CrtTw As DataRow = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(32930)).Rows(ManifestKeyHolder.GetInt(206492))
            ColumnOffset1 = CDbl(CrtTw("afterCol"))
            ' A missing or blank after2ndCol turns into an empty string, CDbl then throws, and the
            ' offset falls back to 2.
            Try
                ColumnOffset2 = CDbl(Convert.ToString(CrtTw("after2ndCol")))
            Catch ex As Exception
                ColumnOffset2 = 2
            End Try
            ' A valid after2ndCol value is still overridden with 2 when AppSettings.ColumnCount
            ' differs from the configured count.
            If AppSettings.ColumnCount <> ManifestKeyHolder.GetInt(206500) Then
                ColumnOffset2 = 2
            End If

            SessionState.ShowError(ManifestDataHolder.GetString2(358591))

            ' AfterRowIndex is read from the LvlOfRounding column, while the LvlOfRounding field
            ' itself comes from AppSettings.ItemCount.
            AfterRowIndex = CDbl(CrtTw("LvlOfRounding"))
            LabelCol = CDbl(CrtTw("labelCol"))
            LvlOfRounding = AppSettings.ItemCount
            ' When ItemCount matches no case, IndentLevel and TabWidth keep whatever values they
            ' had before. The first case maps two values to the same pair.
            Select Case LvlOfRounding
                Case ManifestKeyHolder.GetConstant(206508), ManifestKeyHolder.GetConstant(206516)
                    AppSettings.IndentLevel = ManifestKeyHolder.GetInt(206524)
                    AppSettings.TabWidth = ManifestKeyHolder.GetInt(206528)
                Case ManifestKeyHolder.GetConstant(206532)
                    AppSettings.IndentLevel = ManifestKeyHolder.GetInt(206540)
                    AppSettings.TabWidth = ManifestKeyHolder.GetInt(206544)
                Case ManifestKeyHolder.GetConstant(206548)
                    AppSettings.IndentLevel = ManifestKeyHolder.GetInt(206556)
                    AppSettings.TabWidth = ManifestKeyHolder.GetInt(206560)
                Case ManifestKeyHolder.GetConstant(206564)
                    AppSettings.IndentLevel = ManifestKeyHolder.GetInt(206572)
                    AppSettings.TabWidth = ManifestKeyHolder.GetInt(206576)
                Case ManifestKeyHolder.GetConstant(206580)
                    AppSettings.IndentLevel = ManifestKeyHolder.GetInt(206588)
                    AppSettings.TabWidth = ManifestKeyHolder.GetInt(206592)
                Case ManifestKeyHolder.GetConstant(206596)
                    AppSettings.IndentLevel = ManifestKeyHolder.GetInt(206604)
                    AppSettings.TabWidth = ManifestKeyHolder.GetInt(206608)
            End Select
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(358614) & ErrorToString(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Invoke is synchronous, so a background caller stays blocked until PollLabelLoop ends.
    ''' </summary>
    Private Sub RefreshOnUiThread()
        If Me.InvokeRequired Then
            Me.Invoke(New ProcessCallback(AddressOf PollLabelLoop))
        Else
            PollLabelLoop()
        End If
    End Sub

    ''' <summary>
    ''' Label2 is toggled every 500 ms. DoEvents keeps the form responsive and lets other handlers
    ''' clear _isExpanding, which is the loop's only exit. RefreshTimer is disabled every time the
    ''' label is hidden.
    ''' </summary>
    Private Sub PollLabelLoop()
        While _isExpanding = True
            If Label2.Visible = True Then
                RefreshTimer.Enabled = False
                Label2.Visible = False
            Else
                Label2.Visible = True
            End If
            Application.DoEvents()
            Threading.Thread.Sleep(500)
        End While
    End Sub

    Public Sub SendOption1()
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Public Sub sendoption(ByVal FilePath As String, DocId As Integer)
        Try
            _docId = DocId
            Try
                If Not FileDat.IsFileExcel(Spreadsheet, FilePath) Then
                    Dim Targetfilepath() As String = Nothing
                    Dim FolderPath As String = String.Empty
                    Dim FileName As String = String.Empty
                    Dim sectorprofileName As String = String.Empty
                    Try
                        Dim Path11 As String
                        ' The base name is taken from the last path segment. "Report.xlsx" gives
                        ' "Report". With three dot-separated parts, index 1 is used, so
                        ' "x.Report.dat" gives "Report".
                        Path11 = FilePath.Split("\").Last
                        Dim Path12 As String()
                        Path12 = Path11.Split(".")
                        If Path12.Count = 2 Then
                            sectorprofileName = Path12(0)
                        Else
                            sectorprofileName = Path12(1)
                        End If
                        ' If loading or exporting fails, EX1 runs and FilePath stays at the
                        ' original file.
                        Dim sPath As String = fc.GetFilepath(FilePath)
                        ExcelControl.LoadDocument(sPath)
                        ExcelControl.Export(gsuiteexlpath & "\" & sectorprofileName & ".xls", OWC11.SheetExportActionEnum.ssExportActionNone, OWC11.SheetExportFormat.ssExportXls)
                        FilePath = gsuiteexlpath & "\" & sectorprofileName & ".xls"
                        ExcelControl.LoadDocument("")
                    Catch ex As Exception
                        EX1()
                    End Try

                    ' At least five backslash segments are required, or the indexing throws into
                    ' the outer handler. For example, segment 3 "Data.v2" with segment 4
                    ' "Book(v2)" yields "v2)", then "v2", and removing ".v2" leaves folder "Data".
                    Targetfilepath = FilePath.Split("\")
                    If DirectCast(Targetfilepath(3), String).Contains(".") = False Then
                        FolderPath = DirectCast(Targetfilepath(3), String)
                        FileName = DirectCast(Targetfilepath(4), String)
                    Else
                        FolderPath = DirectCast(Targetfilepath(3), String).Replace("." + DirectCast(Targetfilepath(4), String).Split("(")(1).Replace(")", ""), "")
                        FileName = DirectCast(Targetfilepath(4), String)
                    End If
                    ' VB's And evaluates both sides. Deletion happens only for a non-empty folder
                    ' when segment 1 contains no dot.
                    If DirectCast(FolderPath, String) <> "" And DirectCast(Targetfilepath(1), String).Contains(".") = False Then
                        CF.DeleteFile(DirectCast(FileName, String))
                        CF.DeleteFile(DirectCast(FolderPath, String))
                    End If
                    ' Quoting the path keeps spaces intact. WaitForExit blocks this thread until
                    ' RDW closes.
                    Dim Rdw As New ProcessStartInfo
                    Rdw.WindowStyle = ProcessWindowStyle.Maximized
                    Rdw.FileName = gsuiteprfl & "\RDW.exe"
                    Rdw.Arguments = """" & FilePath & """"
                    Dim Proceswaitreport As Process = Process.Start(Rdw)
                    Proceswaitreport.WaitForExit()
                    Proceswaitreport.Close()

                    If DirectCast(FileName, String) <> "" Then
                        If FileDat.IsFileExcel(Spreadsheet, DirectCast(FileName, String)) Then
                            ' After RDW exits, the file's bytes are sent to the remote server as
                            ' parameters of an UPDATE on the row matching _docId. fName receives
                            ' FileName with ".xls" appended, and fData receives an empty string.
                            Dim cmd = New OleDbCommand
                            Dim FileData = File.ReadAllBytes(CF.FilePathCheckingNormal(DirectCast(FileName, String)))
                            cmd.Parameters.Add(New OleDbParameter("@Url", DirectCast(FileName, String)))
                            cmd.Parameters.Add(New OleDbParameter("@Path", ("" & FileName & ".xls")))
                            cmd.Parameters.Add(New OleDbParameter("@Img", FileData))
                            cmd.Parameters.Add(New OleDbParameter("@Data", ""))
                            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, eConnect, 0)
                            Dim inum As Integer = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "  UPDATE [FilePath] SET fPath=@Url , fName=@Path, fData=@Data, fImage=@Img where DrDocID =" & CStr(_docId), AppSettings.ConnectionStatus, SessionState.SerializeParameters(cmd))
                        End If
                        ' The temporary file at FilePath is deleted only if it still exists, and
                        ' any failure goes to EX1.
                        Try
                            If Not CF.GetFileInfo(FilePath) Is Nothing Then
                                CF.DeleteFile(FilePath)
                            End If
                        Catch ex As Exception
                            EX1()
                        End Try
                    End If

                End If
                ' This runs whether or not conversion took place.
                Spreadsheet.Dock = DockStyle.Fill
                Window.Add(Spreadsheet)
            Catch ex2 As Exception
                EM(ex2)
                Dim Ans1 As DialogResult = MessageBox.Show("Error While Selecting File" & ErrorToString(ex2))
                EX1()
                Exit Sub
            End Try
        Catch ex As Exception
            EM(ex)
            Dim Ans1 As DialogResult = MessageBox.Show("Error on the form key in" & ErrorToString(ex))
            Me.EX()
        End Try
    End Sub

    ''' <summary>
    ''' Any exception from ReleaseComObject, for example when obj is not a COM object, is swallowed.
    ''' GC.Collect runs in every case.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
End Class
