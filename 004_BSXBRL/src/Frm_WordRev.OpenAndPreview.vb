' Loads a file into either an embedded Word control or a spreadsheet control, chosen by two flags
' that SendOption1 sets from settings, so SendOption1 must run before sendoption. sendoption
' records the path in _currentKey, which the preview button later uses to reload the document. In
' preview mode, each pending grid row's name in the Word document is replaced with that row's
' value.
Imports WebControlCS.WordControl
Imports System.IO
Partial Public Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    Public WithEvents Spreadsheet As AxOWC11.AxSpreadsheet
    Friend WithEvents TreeNameColumn As AdvancedDataGridView.TreeGridColumn

    ''' <summary>
    ''' OpenType 0 reads the template settings and any other value reads the adjustment settings;
    ''' _autoExpand selects the Word path in sendoption and _isLoaded selects the spreadsheet path.
    ''' </summary>
    Public Sub SendOption1(ByVal OpenType As Integer)
        If OpenType = 0 Then
            _autoExpand = CBool(My.Settings.TEMPLATE_TYPE)
            _isLoaded = CBool(My.Settings.TEMPLATE_EXCEL)
        Else
            _autoExpand = CBool(My.Settings.TEMPLATE_ADJUSTMENT)
            _isLoaded = CBool(My.Settings.TEMPLATE_ADJEXCEL)
        End If

        Me.WindowState = CType(My.Settings.TEMPLATE_Form_Status, FormWindowState)
    End Sub
    Public Sub sendoption(ByVal FilePath As String, ByVal DocId As Integer)
        ' The Word path wins when both flags are set; when neither is set, nothing happens, not
        ' even recording the path.
        If _autoExpand Then
            KernelModule.ReleaseComObject(WordControl)
            _selectedIndex = DocId
            _currentKey = FilePath
            Try
                WordControl.ControlClose()
            Catch ex As Exception
            End Try
            Try
                ' A failed load is shown to the user, and ExportBookmarks does not run.
                WordControl.LoadDocument(_currentKey, CType(My.Settings.DEFAULTREVWORDVIEW, Word.WdViewType))
            Catch ex As Exception
                MessageBox.Show(StringModule.StringAppend("Some error is occured while processing the document, Error message returned from the program is ", ex.ToString()))
                Exit Sub
            End Try

            ExportBookmarks()
        ElseIf _isLoaded Then
            Try
                KernelModule.ReleaseComObject(Spreadsheet)
                _selectedIndex = DocId
                _currentKey = FilePath
                ' Only the loaded path goes through ExcelOBJ.dirreplace; _currentKey keeps the
                ' path as given.
                Dim PathSp As String = ExcelOBJ.dirreplace(FilePath)
                LoadExcelDocument(Spreadsheet, PathSp)
                ExcelOBJ.ExcelWorkbookActivate(ExcelOBJ.LoadWorkBooks(Spreadsheet), My.Settings.DEFAULTEXCELWORKVIEW)
            Catch ex As Exception
                ' Path and id are stored before the load, so they stay updated even when the load
                ' fails.
                Dim result As DialogResult = MessageBox.Show(StringModule.StringAppend("Some error is occured while processing the document, Error message returned from the program is ", ex.ToString()))
            End Try
        End If
    End Sub

    Private Sub OnReviewResize(sender As Object, e As EventArgs) Handles btn_Load.Click
        Try
            ' Clicking btn_Load only resizes the Word control; failures are ignored.
            WordControl.WebOnResize()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Loads a picked .doc, .docx or .docm file in web view, ignoring the view setting, and leaves
    ''' _currentKey unchanged, so a later Word View reload returns to the sendoption path.
    ''' </summary>
    Private Sub BrowseAndLoad()


        Try
            Dim open As New OpenFileDialog()
            open.Title = "Open File"
            open.Filter = "Word Documents|*.doc; *.docx; *.docm"
            Dim DocumentPath As String = ""
            If open.ShowDialog() = Windows.Forms.DialogResult.OK Then
                DocumentPath = open.FileName.ToString()
                WordControl.LoadDocument(DocumentPath, Word.WdViewType.wdWebView)
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub PreviewButtonClick(sender As Object, e As EventArgs) Handles btn_preview.Click
        Try
            ' The caption acts as the mode: "Preview" runs replacements, while the Word_View
            ' resource text reloads the file.
            If btn_preview.Text = "Preview" Then
                ' The text is read once, before any replacement, and only decides which rows to
                ' try.
                Dim FoundText As String = WordControl.document.Content.Text
                Dim NotFound As String = ""
                ConsoleWrite("Search Items Counted:" + CStr(PendingNodes.Count()))
                For intCount As Integer = 0 To PendingNodes.Count() - 1 Step 1
                    Dim strValue As String = CStr(CType(PendingNodes(intCount), DataGridViewRow).Cells("clm_Name").FormattedValue.ToString())
                    ' Contains is case-sensitive but Find runs with MatchCase False: for name
                    ' "Revenue" and value "1,200", a document holding only "revenue" is skipped,
                    ' while one holding "Revenue" gets every occurrence in any case replaced.
                    Dim blnisFound As Boolean = FoundText.Contains(strValue)
                    ConsoleWrite(CStr(strValue) + " Is Found Try Enabled:" + CStr(blnisFound))
                    If blnisFound Then
                        Try

                            WordControl.document.Content.Find.Execute(FindText:=CType(PendingNodes(intCount), DataGridViewRow).Cells("clm_Name").FormattedValue.ToString(), Format:=True, MatchCase:=False, MatchWholeWord:=False, MatchWildcards:=False, MatchSoundsLike:=False, MatchAllWordForms:=False, ReplaceWith:=CType(PendingNodes(intCount), DataGridViewRow).Cells("Value").FormattedValue.ToString(), Replace:=Word.WdReplace.wdReplaceAll)


                        Catch ex As Exception
                            ' A failed replacement records the row's value, not its name.
                            NotFound = StringModule.StringAppend(NotFound, CType(PendingNodes(intCount), DataGridViewRow).Cells("Value").FormattedValue.ToString())
                        End Try


                    End If

                Next
                If StringModule.StringValidate(NotFound, "") = False Then
                    Dim result As DialogResult = MessageBox.Show(NotFound)

                End If
                ConsoleWrite("Search Complete")


            ElseIf btn_preview.Text = CStr(My.Resources.Word_View) Then
                Try
                    WordControl.ControlClose()
                Catch ex As Exception
                End Try

                Try
                    ' After the reload, the editor and left handlers run with the same sender and
                    ' arguments, and then the caption returns to Preview.
                    WordControl.LoadDocument(_currentKey, CType(My.Settings.DEFAULTREVWORDVIEW, Word.WdViewType))
                Catch ex As Exception
                End Try
                OnEditorButtonClick(sender, e)
                OnLeftButtonClick(sender, e)
                btn_preview.Text = "Preview"
            End If

        Catch ex As Exception
            ' A failed run is logged as a failure and shown to the user.
            ConsoleWrite("Search Failed:" + ex.Message)
            MessageBox.Show(StringModule.StringAppend("Some error is occured while processing the document, Error message returned from the program is ", ex.ToString()))
        End Try
    End Sub

    Private Sub HandleNoOp(sender As Object, e As EventArgs)
    End Sub


End Class
