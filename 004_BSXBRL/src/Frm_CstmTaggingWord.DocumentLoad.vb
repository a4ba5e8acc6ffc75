' Configures this form for a document category and then loads a file into either a word-processing
' editor or a spreadsheet view. SendOption1 must run before sendoption, because the two flags it
' sets (_hasPendingEdit and _isDirty) decide which viewer sendoption uses. LoadDocumentFile is a
' separate, dialog-driven path into the word editor. Both word-editor paths refresh _document and
' call ResetState. Option Compare Text makes string comparisons such as the AppSettings.SearchText
' checks ignore case.
Option Compare Text

Imports System.IO
Imports App

Partial Public Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

    Public WithEvents WebTextBox1 As Microsoft.Web.WebUtil.WebTextBox
    Public WithEvents ExcelViewer As AxOWC11.AxSpreadsheet
    Public WithEvents cmb_Name As WebControl.WebCombo

#Region "Declaration "

#End Region

#Region "Methods "

    ''' <summary>
    ''' OpenType zero selects one pair of configured values for the two mode flags, and any other
    ''' OpenType selects the other pair. The form argument is kept in _categoryCode and compared
    ''' with two configured codes to pick the filter key, status text, search text, label,
    ''' Add-button visibility and financial path.
    ''' </summary>
    Public Sub SendOption1(OpenType As Integer, Optional form As Integer = 0)
        If (OpenType = 0) Then
            ' sendoption checks _hasPendingEdit before _isDirty, so when both end up true the
            ' word-editor branch wins and the spreadsheet branch is skipped.
            _hasPendingEdit = ManifestKeyHolder.GetInt(238740) <> 0
            _isDirty = ManifestKeyHolder.GetInt(238744) <> 0

        Else
            _hasPendingEdit = ManifestKeyHolder.GetInt(238748) <> 0
            _isDirty = ManifestKeyHolder.GetInt(238752) <> 0

        End If
        _categoryCode = form
        If (form = ManifestKeyHolder.GetInt(238756)) Then
            ' Because of Option Compare Text, this match ignores case, so the search text needs
            ' only the same letters to choose the first filter key.
            If (AppSettings.SearchText = ManifestDataHolder.GetString2(12221)) Then
                _filterKey = ManifestDataHolder.GetString2(42074)
            Else
                _filterKey = ManifestDataHolder.GetString2(13338)
            End If

            StatusLabel.Text = ManifestDataHolder.GetString2(385405)
            _searchText = ManifestDataHolder.GetString2(385434)
            Label1.Text = ManifestDataHolder.GetString2(385545)
            btn_Add.Visible = ManifestKeyHolder.GetInt(238764) <> 0
            _financialPath = ManifestDataHolder.GetString2(23327)

        ElseIf (form = ManifestKeyHolder.GetInt(238768)) Then
            If (AppSettings.SearchText = ManifestDataHolder.GetString2(12221)) Then
                _filterKey = ManifestDataHolder.GetString2(385628)
            Else
                _filterKey = ManifestDataHolder.GetString2(13435)
            End If
            StatusLabel.Text = ManifestDataHolder.GetString2(385405)
            _searchText = ManifestDataHolder.GetString2(385663)
            Label1.Text = ManifestDataHolder.GetString2(385778)
            btn_Add.Visible = ManifestKeyHolder.GetInt(238776) <> 0
            _financialPath = ManifestDataHolder.GetString2(23425)

        Else
            ' Any form value that matches neither configured code falls here: the filter key is
            ' cleared and Label1 keeps whatever text it already had.
            _filterKey = ""
            StatusLabel.Text = ManifestDataHolder.GetString2(385865)
            _searchText = ManifestDataHolder.GetString2(385892)
            btn_Add.Visible = ManifestKeyHolder.GetInt(238780) <> 0
            _financialPath = ManifestDataHolder.GetString2(385965)
        End If
        ' The configured integer is cast directly to FormWindowState, so it must be one of that
        ' enum's values for the window state to be meaningful.
        Me.WindowState = CType(ManifestKeyHolder.GetInt(238784), FormWindowState)
    End Sub

    ''' <summary>
    ''' Replaces the font of one configured cell of the tree node with a configured face, size and
    ''' style. Any exception, such as a cell index out of range, is swallowed and leaves the node as
    ''' it was.
    ''' </summary>
    Private Sub ApplyNodeFontStyle(e As AdvancedDataGridView.TreeGridNode)
        Try
            e.Cells(ManifestKeyHolder.GetInt(238788)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(238792), CType(ManifestKeyHolder.GetInt(238796), FontStyle))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as ApplyNodeFontStyle but without a style argument, so the cell's font gets the regular
    ''' style at the configured size.
    ''' </summary>
    Private Sub ApplyNodeCellText(e As AdvancedDataGridView.TreeGridNode)
        Try
            e.Cells(ManifestKeyHolder.GetInt(238800)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(238804))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when neither mode flag is set. Errors that escape both inner handlers are
    ''' reported through SessionState with the form name.
    ''' </summary>
    Public Sub sendoption(ByVal FilePath As String, ByVal DocId As Integer)
        Try
            If _hasPendingEdit Then
                SessionState.ShowError(ManifestDataHolder.GetString2(385998))
                WordEditor.Refresh()
                _documentId = DocId
                _currentPath = FilePath

                ' A failure inside this block is reported with the base exception, and
                ' ClearBookmarks below still runs whether or not the load succeeded.
                Try
                    SessionState.ShowError(ManifestDataHolder.GetString2(386041) & _currentPath)
                    Dim loaded As Boolean = WordEditor.LoadDocument(_currentPath)
                    SessionState.ShowError(ManifestDataHolder.GetString2(386058) & _currentPath)
                    SessionState.ShowError(ManifestDataHolder.GetString2(386073) & _currentPath)
                    _document = WordEditor.Document
                    SessionState.ShowError(ManifestDataHolder.GetString2(386088))
                    SessionState.ShowError(ManifestDataHolder.GetString2(217055))
                    Call ResetState()

                Catch ex As Exception
                    SessionState.ShowError(ManifestDataHolder.GetString2(386133) & Me.Name & ex.Message & ManifestDataHolder.GetString2(58765) & ex.GetBaseException.ToString)
                End Try
                ClearBookmarks()
            ElseIf _isDirty Then
                SessionState.ShowError(ManifestDataHolder.GetString2(386160))
                _documentId = DocId
                ' When the spreadsheet view cannot open the file directly, the path is used to
                ' find a converted copy, an external converter is run, and the result is loaded
                ' and written to the database against _documentId.
                Try
                    Dim chk As Boolean
                    chk = SpreadsheetView.LoadDocument(FilePath)

                    Dim strsplit() As String = Nothing
                    Dim filename As String = String.Empty
                    Dim newFileName As String = String.Empty
                    If Not chk Then
                        ' Indexes 0 to 2 are read, so the path needs at least three
                        ' backslash-separated parts. For example, C:\Data\Book.xls gives C:, Data
                        ' and Book.xls. A shorter path throws, and the inner catch shows the error
                        ' in a message box.
                        strsplit = FilePath.Split("\"c)

                        If UCase(strsplit(0)) = ManifestDataHolder.GetString2(358684) Then

                            filename = UCase(strsplit(1) & ManifestDataHolder.GetString2(358691))
                            newFileName = UCase(strsplit(2) & ManifestDataHolder.GetString2(38302))
                        Else

                            filename = UCase(strsplit(0) & ManifestDataHolder.GetString2(358708) & strsplit(1))
                            newFileName = UCase(strsplit(2) & ManifestDataHolder.GetString2(38302))
                        End If
                        ' Earlier outputs are deleted only when the first path part does not match
                        ' the configured value. Both conditions are evaluated because And does not
                        ' short-circuit.
                        If File.Exists(UCase(newFileName)) And UCase(strsplit(0)) <> ManifestDataHolder.GetString2(358684) Then
                            File.Delete(UCase(newFileName))
                            File.Delete(UCase(filename))
                        End If

                        ' The converter is started from the application folder with only the file
                        ' name (Dir returns the name part) wrapped in a configured delimiter.
                        ' WaitForExit blocks this thread until the converter ends, so its output
                        ' exists before the File.Exists check below.
                        Dim ps As New ProcessStartInfo
                        ps.FileName = Application.StartupPath & ManifestDataHolder.GetString2(358717)
                        ps.Arguments = ManifestDataHolder.GetString2(7054) & Dir(FilePath) & ManifestDataHolder.GetString2(7054)
                        Dim p1 As Process
                        p1 = New Process
                        p1.StartInfo = ps
                        Dim dd As Boolean = p1.Start()
                        p1.WaitForExit()
                        p1.Dispose()

                        ' If the converter produced no file, nothing is loaded or stored. Only the
                        ' docking and refresh below still apply.
                        If File.Exists(UCase(filename)) Then
                            Dim chk1 As Boolean = SpreadsheetView.LoadDocument(UCase(filename))
                            Dim comm As New OleDbCommand
                            Dim conFile As Byte()

                            conFile = File.ReadAllBytes(UCase(filename))

                            Dim para As OleDbParameter
                            para = comm.Parameters.AddWithValue(ManifestDataHolder.GetString2(358788), UCase(filename))
                            ' The name parameter is the text after the last configured separator.
                            ' If the separator is absent, LastIndexOf gives -1, so Substring(0)
                            ' passes the whole upper-cased path.
                            para = comm.Parameters.AddWithValue(ManifestDataHolder.GetString2(321669), UCase(filename).Substring(UCase(filename).LastIndexOf(ManifestDataHolder.GetString2(3019)) + 1))
                            ' OleDb binds parameters by position, so these four must stay in the
                            ' order the command text expects.
                            para = comm.Parameters.AddWithValue(ManifestDataHolder.GetString2(358813), conFile)
                            para = comm.Parameters.AddWithValue(ManifestDataHolder.GetString2(358832), ManifestDataHolder.GetString2(275026))
                            Dim i As Integer
                            ' The connection is initialised before every store, and the command
                            ' text appends _documentId to select the target record.
                            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, Application.StartupPath, ManifestKeyHolder.GetInt(238888))
                            i = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(358853) & _documentId, AppSettings.ConnectionStatus, ExecuteNonQueryNewParam(comm)))

                        End If
                    End If

                    ' This runs on both the direct-load and converted paths, so the view fills the
                    ' form either way.
                    SpreadsheetView.Dock = System.Windows.Forms.DockStyle.Fill
                    SpreadsheetView.Refresh()

                Catch ex As Exception
                    Dim abc As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(359093) & ex.Message)
                End Try

            End If
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(386205) & Me.Name & ex.Message)
        End Try
    End Sub

    Private Sub OnLoadClick(sender As Object, e As EventArgs) Handles btn_Load.Click
    End Sub

    ''' <summary>
    ''' Opens the chosen file through WordDocumentControl and then re-reads the document from
    ''' WordEditor. This keeps _document and the state reset by ResetState in step with what is
    ''' displayed.
    ''' </summary>
    Private Sub LoadDocumentFile()
        Try
            Dim opnfrm As New OpenFileDialog
            opnfrm.Title = ManifestDataHolder.GetString2(295484)
            opnfrm.DefaultExt = ManifestDataHolder.GetString2(386232)
            Dim path As String = ""
            ' Cancelling the dialog leaves the current document and state unchanged. Any exception
            ' in this method is shown to the user.
            If opnfrm.ShowDialog = DialogResult.OK Then
                path = opnfrm.FileName
                WordDocumentControl.Open(path)
                _document = WordEditor.Document
                ResetState()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

End Class
