' Lets the user pick a Word, RTF, Excel or XML spreadsheet file, stores it as a binary column in
' tbl_uploaddocument through the RemoteServer instance, lists the stored documents, and opens a
' chosen one in another form. A caller sets the mode with sendoption before the form is shown,
' because Load already calls Document, which filters by FormNo. FormNo picks the session filter
' for the list, and the boolean flags pick which editor form ViewDocument creates. Uploads go
' through btn_upload_Click, which may first turn a spreadsheet into an XML spreadsheet file, and
' then refresh the list through Document. Every database call first re-initialises the connection
' on rmv with the same AppSettings values.
Imports System
Imports Brasatia.CGST.DALC
Imports Brasatia.CGST.ENTITY
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports RemoteClass
Imports App
Imports Excel = Microsoft.Office.Interop.Excel
Public Class Frm_worddoc

    ''' <summary>
    ''' Shared by every database call in this form; each method calls InitialiseConn on it again
    ''' before querying, so no method depends on a connection left open by another.
    ''' </summary>
    Private rmv As New RemoteServer
    ''' <summary>
    ''' Set only by sendoption. At its default of 0, ViewDocument does nothing and Document runs no
    ''' query.
    ''' </summary>
    Private FormNo As Integer
    ''' <summary>
    ''' Routing flags for ViewDocument, set together by sendoption so that at most one of them is
    ''' True. They are tested in the order LoadMailClient, XBRLUploader, ISCSTTAG, AuthTagging,
    ''' CreateDBCopy.
    ''' </summary>
    Private LoadMailClient As Boolean = False
    Private XBRLUploader As Boolean = False
    Private CreateDBCopy As Boolean = False
    Private AuthTagging As Boolean = False
    Private ISCSTTAG As Boolean = False
    ''' <summary>
    ''' Second argument of sendoption, passed through unchanged as the second argument of
    ''' SendOption1 when ViewDocument opens Frm_CstmTaggingWord.
    ''' </summary>
    Private Rebuild As Integer = 0
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Disposes the form as soon as closing starts. ViewDocument relies on this when it calls
    ''' Me.Close after handing the document to another form.
    ''' </summary>
    Private Sub Frm_worddoc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(True)

    End Sub
    ''' <summary>
    ''' Applies the shared resize and theme helpers before Document fills the list. Any failure is
    ''' logged through ShowError rather than stopping the form from opening.
    ''' </summary>
    Private Sub Frm_worddoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            Dim fr As New FormResizer.FormResizer
            fr.ResizeForm(Me, 0, 0)
            Dim ft As New FormResizer.SetTheem
            ft.ApplyTheme(Me, FormResizer.ThemeType.Standard)

            ShowError("Document Upload Load Start. Time :-")
            Document()
            ShowError("Document Upload Load End. Time :-")
        Catch ex As Exception
            ShowError("Load Document Upload :-" & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Drops this form's reference to a COM object such as the Excel workbook or application, so
    ''' the Excel process can end after Quit. A failure is logged and not rethrown, so cleanup
    ''' carries on.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            Dim i As Integer = Marshal.ReleaseComObject(obj)
        Catch ex As Exception
            ShowError("Load Document Upload :-" & ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Uploads one chosen file. Word, RTF and xlsx files are stored as their raw bytes. XML files,
    ''' and spreadsheets converted to XML, are stored from RootPath\UploadDocument.xml. Any other
    ''' extension is rejected with a message.
    ''' </summary>
    Private Sub btn_upload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_upload.Click
        Try

            Dim op As New OpenFileDialog
            Dim str As String = ""
            Dim c As String
            ' The dialog filter depends on the mode, but the extension checks below decide what is
            ' actually accepted.
            If Me.FormNo = 1 Then
                op.Filter = ("Word Document |*.doc")
            ElseIf Me.FormNo = 2 Then
                op.Filter = ("Image file |*.jpg")
            End If
            If op.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                str = op.FileName
                Me.txt_doc.Text = str
                ' Takes the text after the last dot as the extension, for example
                ' "C:\a\Report.docx" gives "docx". With no dot, LastIndexOf returns -1, so c
                ' becomes the whole path and falls to the rejection branch.
                c = op.FileName.Substring(op.FileName.LastIndexOf(".") + 1, op.FileName.Length - op.FileName.LastIndexOf(".") - 1)

                If UCase(c) = "DOC" Or UCase(c) = "DOCX" Or UCase(c) = "RTF" Or UCase(c) = "XLSX" Then
                    ' The command is not executed here. It only gathers the parameters, which
                    ' GetByteArray packs for rmv.ExecuteNonQueryNew together with the same SQL
                    ' text. The parameters are added in the order of the placeholders in the
                    ' VALUES list.
                    Dim Command As OleDbCommand = New OleDbCommand
                    Dim File As Byte() = GetFile(FileToStr(str))
                    Command.CommandText = "INSERT INTO tbl_uploaddocument( Document_Path, Document_ID, Document,DocumentName ) VALUES(@Document_Path, @Document_ID, @Document,@DocumentName)"

                    Dim arr_Title As OleDbParameter = Command.Parameters.AddWithValue("@Document_Path", str)
                    ' The ID stored is the part of the path that starts four characters after the
                    ' last dot.
                    Dim Arr_ID As OleDbParameter = Command.Parameters.AddWithValue("@Document_ID", str.Substring(str.LastIndexOf(".") + 4))
                    Dim Arr_Value As OleDbParameter = Command.Parameters.AddWithValue("@Document", File)
                    ' DocumentName receives the extension c, not the file name.
                    Dim Arr_Value1 As OleDbParameter = Command.Parameters.AddWithValue("@DocumentName", c)
                    rmv.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, RootPath, 0)

                    ' Counts as saved when at least one row was affected or the remote call left
                    ' no message. VB's Or evaluates both sides, so LastMessage is always read
                    ' after the call.
                    If CInt(rmv.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "INSERT INTO tbl_uploaddocument( Document_Path, Document_ID, Document,DocumentName ) VALUES(@Document_Path, @Document_ID, @Document,@DocumentName)", AppSettings.LastMessage, GetByteArray(Command))) > 0 Or CStr(AppSettings.LastMessage) = "" Then
                        Document()

                        MsgBox("Data saved successfully", MsgBoxStyle.Information)
                    Else
                        MsgBox("Data not saved." & AppSettings.LastMessage)
                    End If

                ElseIf UCase(c) = "XML" Then
                    ' Removes any converted file left by an earlier upload. A failure to delete is
                    ' ignored here; the File.Copy below then fails if the file is still there, and
                    ' the outer handler logs it.
                    Try
                        If File.Exists(RootPath & "\UploadDocument.xml") Then
                            File.Delete(RootPath & "\UploadDocument.xml")
                        End If
                    Catch ex As Exception
                    End Try
                    If UCase(c) = "XML" Then
                        ' An XML file is copied unchanged to the fixed working path and loaded
                        ' into the spreadsheet control, so the later save reads the same file
                        ' back.
                        File.Copy(str, RootPath & "\UploadDocument.xml")
                        Dim xmlText As String = File.ReadAllText(RootPath & "\UploadDocument.xml")
                        AxSpreadsheet1.XMLData = xmlText
                    ElseIf File.Exists(RootPath & "\XlsConverter.exe") Then
                        ' Converts the spreadsheet with the external XlsConverter.exe, passing the
                        ' quoted path so that paths with spaces stay one argument. The converter
                        ' is waited on for at most 60000 ms (60 seconds), and success is judged
                        ' only by whether UploadDocument.xml now exists.
                        ShowProgress(0, 100)
                        ToStr("Excel conversion start", 0, 0)
                        Dim proc As Process = New Process
                        proc.StartInfo.FileName = RootPath & "\XlsConverter.exe"
                        proc.StartInfo.Arguments = """" & str & """"
                        Dim started As Boolean = proc.Start()
                        Dim finished As Boolean = proc.WaitForExit(60000)
                        ToStr("Excel conversion end", 0, 0)
                        If Not File.Exists(RootPath & "\UploadDocument.xml") Then
                            HideProgress()
                            MessageBox.Show("The selected document could not be converted.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    Else
                        ' Without the converter, Excel automation opens the workbook and saves it
                        ' as an XML spreadsheet at the working path. The catch block below is the
                        ' fallback used when opening or saving fails.
                        Dim isSaved As Boolean = False
                        ShowError("Excel Upload Start")
                        Dim xlApp As Excel.Application = New Excel.Application
                        Dim xlWb As Excel.Workbook = Nothing
                        Try
                            ShowError("Excel Open")
                            xlWb = xlApp.Workbooks.Open(str)
                            Try
                                If File.Exists(RootPath & "\UploadDocument.xml") Then
                                    File.Delete(RootPath & "\UploadDocument.xml")
                                End If
                            Catch exDelete As Exception
                                ShowError("Delete Converted File :-" & exDelete.ToString())
                            End Try
                            ' xlXMLSpreadsheet writes the workbook as a single XML file that the
                            ' spreadsheet control can load through XMLData. Any older copy is
                            ' deleted first so SaveAs does not meet an existing file.
                            xlWb.SaveAs(RootPath & "\UploadDocument.xml", Excel.XlFileFormat.xlXMLSpreadsheet, , , , , Excel.XlSaveAsAccessMode.xlNoChange)
                            ' Excel is closed and released before the XML file is read, so the
                            ' running Excel process does not keep the file or the workbook open.
                            Try
                                xlWb.Close()
                                xlApp.Quit()
                                ReleaseObject(xlWb)
                                ReleaseObject(xlApp)
                                xlWb = Nothing
                                xlApp = Nothing
                            Catch exClose As Exception
                                ShowError("Close Excel :-" & exClose.ToString())
                            End Try
                            Dim xmlData As String = File.ReadAllText(RootPath & "\UploadDocument.xml")
                            AxSpreadsheet1.XMLData = xmlData
                            isSaved = True
                        Catch exConvert As Exception
                            ShowError("Convert Excel :-" & exConvert.ToString())
                            ' Fallback: starts a new Excel instance and copies each worksheet
                            ' through the clipboard into the spreadsheet control, then writes the
                            ' control's XML to the working path.
                            If Not isSaved Then
                                Try
                                    Try
                                        xlWb.Close()
                                        xlApp.Quit()
                                        Marshal.ReleaseComObject(xlWb)
                                        Marshal.ReleaseComObject(xlApp)
                                        xlWb = Nothing
                                        xlApp = Nothing
                                    Catch exRelease As Exception
                                        ShowError("Release Excel :-" & exConvert.ToString())
                                    End Try
                                    xlApp = New Excel.Application
                                    Try
                                        xlWb = xlApp.Workbooks.Open(str)
                                    Catch exOpen As Exception
                                        ShowError("Open Excel :-" & exOpen.ToString())
                                        MessageBox.Show("Unable to open the selected Excel document.")
                                    End Try
                                    ' If the workbook could not be reopened, xlWb is Nothing here.
                                    ' The resulting exception goes to the exCopy handler below,
                                    ' which ends the Excel processes.
                                    Dim sheets As Excel.Sheets = xlWb.Worksheets
                                    Dim sheetNo As Integer = 1
                                    ' Worksheet n of the workbook goes to sheet n of the control.
                                    ' Before pasting, a sheet is added after sheet n-1 for every
                                    ' worksheet past the first, so the control ends with at least
                                    ' as many sheets, in the same order.
                                    For Each ws As Excel.Worksheet In sheets
                                        Dim usedRange As Excel.Range
                                        Try
                                            xlApp.Visible = False
                                            xlApp.Parent.Windows(1).Visible = False
                                        Catch exVisible As Exception
                                            MessageBox.Show(exConvert.ToString())
                                        End Try
                                        usedRange = ws.UsedRange
                                        ' Copies only the used range and pastes it at cell A1.
                                        ' Cells before the used range's first row or column are
                                        ' therefore not reproduced at their original positions.
                                        usedRange.Cells.Copy()
                                        If sheetNo > 1 Then
                                            Dim added As Object = AxSpreadsheet1.Worksheets.Add(, AxSpreadsheet1.Worksheets(sheetNo - 1))
                                        End If
                                        Try
                                            AxSpreadsheet1.Worksheets(sheetNo).Name = ws.Name
                                            AxSpreadsheet1.Worksheets(sheetNo).Cells(1, 1).Select()
                                            AxSpreadsheet1.Worksheets(sheetNo).Cells(1, 1).Paste()
                                            AxSpreadsheet1.Worksheets(sheetNo).Cells(1, 1).Select()
                                            ' Screen updating is turned off while the column
                                            ' widths are copied one column at a time. It is turned
                                            ' back on after the try block, so it is restored even
                                            ' when the paste or a width copy fails.
                                            AxSpreadsheet1.Worksheets(sheetNo).Application.ScreenUpdating = False
                                            For col As Integer = 1 To usedRange.Columns.Count
                                                AxSpreadsheet1.Worksheets(sheetNo).Columns(col).ColumnWidth = usedRange.Columns(col).ColumnWidth
                                            Next
                                        Catch exSheet As Exception
                                        End Try
                                        AxSpreadsheet1.Worksheets(sheetNo).Application.ScreenUpdating = True
                                        sheetNo = sheetNo + 1
                                        ' Each worksheet wrapper is released inside the loop,
                                        ' because For Each would otherwise keep one COM reference
                                        ' per sheet until garbage collection.
                                        Marshal.ReleaseComObject(ws)
                                    Next
                                    ' Clears the data copied from Excel off the clipboard once all
                                    ' sheets are pasted.
                                    Clipboard.Clear()
                                    xlWb.Close(False)
                                    xlApp.Quit()
                                    Marshal.ReleaseComObject(sheets)
                                    Marshal.ReleaseComObject(xlWb)
                                    Marshal.ReleaseComObject(xlApp)
                                    xlWb = Nothing
                                    xlApp = Nothing
                                Catch exCopy As Exception
                                    ShowError("Copy Excel :-" & exConvert.ToString())
                                    ' Kills every process named EXCEL on the machine, not only the
                                    ' instance started here, so that a failed copy does not leave
                                    ' Excel running without a window.
                                    Dim procs As Process() = Process.GetProcessesByName("EXCEL")
                                    For Each proc As Process In procs
                                        proc.Kill()
                                    Next
                                    xlWb = Nothing
                                    xlApp = Nothing
                                End Try
                                Try
                                    ' Whatever the control now holds is written to the working
                                    ' file, even after a partial copy. A write failure is ignored,
                                    ' and the save below then uses any file that is already there.
                                    Dim sw As StreamWriter = New StreamWriter(RootPath & "\UploadDocument.xml")
                                    sw.Write(AxSpreadsheet1.XMLData)
                                    sw.Flush()
                                    sw.Close()
                                Catch exWrite As Exception
                                End Try
                            End If
                        End Try
                    End If
                    ' Saves the XML file's bytes using the same insert and the same parameter
                    ' order as the binary branch. Document_Path is still the originally selected
                    ' file, and DocumentName is the extension c.
                    ToStr("Save Document Upload", 0, 0)
                    Dim XlsCommand As OleDbCommand = New OleDbCommand
                    Dim XlsFile As Byte() = GetFile(FileToStr(RootPath & "\UploadDocument.xml"))
                    XlsCommand.CommandText = "INSERT INTO tbl_uploaddocument( Document_Path, Document_ID, Document,DocumentName ) VALUES(@Document_Path, @Document_ID, @Document,@DocumentName)"

                    Dim xls_Title As OleDbParameter = XlsCommand.Parameters.AddWithValue("@Document_Path", str)
                    Dim xls_ID As OleDbParameter = XlsCommand.Parameters.AddWithValue("@Document_ID", str.Substring(str.LastIndexOf(".") + 4))
                    Dim xls_Value As OleDbParameter = XlsCommand.Parameters.AddWithValue("@Document", XlsFile)
                    Dim xls_Value1 As OleDbParameter = XlsCommand.Parameters.AddWithValue("@DocumentName", c)
                    rmv.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, RootPath, 0)
                    Dim result As Integer = CInt(rmv.ExecuteNonQueryNew(AppSettings.ReportSubtitle, XlsCommand.CommandText, AppSettings.LastMessage, GetByteArray(XlsCommand)))
                    HideProgress()
                    ' The same success rule as the binary branch: at least one affected row, or an
                    ' empty LastMessage.
                    If result > 0 Or CStr(AppSettings.LastMessage) = "" Then
                        Document()

                        MsgBox("Data saved successfully", MsgBoxStyle.Information)
                    Else
                        MsgBox("Data not saved." & AppSettings.LastMessage)
                    End If
                Else

                    MsgBox("Please Select the Msoffice document to be attached")
                    Exit Sub

                End If




            End If


        Catch ex As Exception
            ShowError(Trim(ex.ToString()))
        End Try

        ' Runs after every outcome, including a cancelled dialog or a caught error, so the list
        ' always reflects the table. After a successful save this is the second refresh.
        Document()
    End Sub
    ''' <summary>
    ''' Reloads Lst_Doc from tbl_uploaddocument, newest ID first. Modes 1, 3, 4 and 5 read Session=1
    ''' rows; modes 2, 7, 8 and 9 read Session=2 rows. For any other FormNo no query runs, the table
    ''' lookup below finds nothing, and the error is logged.
    ''' </summary>
    Private Sub Document()
        Try
            Dim rowcount As Integer = 0
            Dim lvitm As ListViewItem
            Dim ds4 As New DataSet
            ds4 = New DataSet
            rmv.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, RootPath, 0)
            If FormNo = 1 Or FormNo = 4 Or FormNo = 5 Then
                rmv.GetDataSet(AppSettings.ReportSubtitle, "SELECT Document_Path, Document_id, Document_type, DocumentName, Remark FROM tbl_uploaddocument where Session=1  order by ID desc", AppSettings.LastMessage, ds4, "tbl_uploaddocument")
            ElseIf FormNo = 2 Or FormNo = 7 Or FormNo = 8 Or FormNo = 9 Then
                rmv.GetDataSet(AppSettings.ReportSubtitle, "SELECT Document_Path, Document_id, Document_type, DocumentName, Remark FROM tbl_uploaddocument where Session=2  order by ID desc", AppSettings.LastMessage, ds4, "tbl_uploaddocument")
            ElseIf FormNo = 3 Then
                rmv.GetDataSet(AppSettings.ReportSubtitle, "SELECT Document_Path, Document_id, Document_type, DocumentName, Remark FROM tbl_uploaddocument where Session=1  order by ID desc", AppSettings.LastMessage, ds4, "tbl_uploaddocument")
            End If
            Lst_Doc.Items.Clear()
            ' Only rows whose Document_Type is doc, docx, xls, xlsx or xlsm (in any case) are
            ' listed; others are skipped. Both kinds use image index 1. The row text is empty,
            ' SubItems(1) holds Document_ID, and SubItems(2) holds Document_Path; ViewDocument and
            ' the delete key read these positions.
            If ds4.Tables("tbl_uploaddocument").Rows.Count > 0 Then
                Dim RowCount1 As Integer = ds4.Tables("tbl_uploaddocument").Rows.Count - 1
                rowcount = 0
                For rowcount = 0 To RowCount1
                    If LCase(ds4.Tables("tbl_uploaddocument").Rows(rowcount)("Document_Type").ToString()) = "doc" Or LCase(ds4.Tables("tbl_uploaddocument").Rows(rowcount)("Document_Type").ToString()) = "docx" Then
                        Lst_Doc.SmallImageList = ImageList1
                        lvitm = Lst_Doc.Items.Add("", 1)
                        lvitm.SubItems.Add(ds4.Tables("tbl_uploaddocument").Rows(rowcount)("Document_ID"))
                        lvitm.SubItems.Add(ds4.Tables("tbl_uploaddocument").Rows(rowcount)("Document_Path"))
                    ElseIf LCase(ds4.Tables("tbl_uploaddocument").Rows(rowcount)("Document_Type").ToString()) = "xls" Or LCase(ds4.Tables("tbl_uploaddocument").Rows(rowcount)("Document_Type").ToString()) = "xlsx" Or LCase(ds4.Tables("tbl_uploaddocument").Rows(rowcount)("Document_Type").ToString()) = "xlsm" Then
                        Lst_Doc.SmallImageList = ImageList1
                        lvitm = Lst_Doc.Items.Add("", 1)
                        lvitm.SubItems.Add(ds4.Tables("tbl_uploaddocument").Rows(rowcount)("Document_ID"))
                        lvitm.SubItems.Add(ds4.Tables("tbl_uploaddocument").Rows(rowcount)("Document_Path"))
                    End If
                Next
            End If
        Catch ex As Exception
            ShowError("Load Document Upload:-" & ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Must be called before the form loads, because Load already lists documents by FormNo. Mode 1
    ''' turns on the mail-client path, mode 2 the uploader path, and mode 5 the ISCSTTAG path. Every
    ''' other mode, including 4, leaves all routing flags False. The second argument is kept in
    ''' Rebuild for ViewDocument.
    ''' </summary>
    Public Sub sendoption(ByVal optiontype As Integer, Optional ByVal form As Integer = 0)


        Me.FormNo = optiontype
        Rebuild = form
        If FormNo = 1 Then
            LoadMailClient = True
            XBRLUploader = False
            ISCSTTAG = False
            AuthTagging = False
            CreateDBCopy = False
        ElseIf FormNo = 2 Then
            ISCSTTAG = False
            LoadMailClient = False
            XBRLUploader = True
            AuthTagging = False
            CreateDBCopy = False
        ElseIf FormNo = 4 Then
            ISCSTTAG = False
            LoadMailClient = False
            XBRLUploader = False
            AuthTagging = False
            CreateDBCopy = False
        ElseIf FormNo = 5 Then
            ISCSTTAG = True
            LoadMailClient = False
            XBRLUploader = False
            AuthTagging = False
            CreateDBCopy = False
        Else
            LoadMailClient = False
            XBRLUploader = False
            ISCSTTAG = False
            AuthTagging = False
            CreateDBCopy = False
        End If


    End Sub

    ''' <summary>
    ''' Ctrl+D deletes the selected document after confirmation; Enter opens it. With no selection,
    ''' SelectedItems(0) throws, the empty catch swallows the error, and nothing happens.
    ''' </summary>
    Private Sub Lst_Doc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Lst_Doc.KeyDown
        Try
            If e.Control And e.KeyCode = Keys.D Then
                Dim ans As Double
                ' The Document_ID text of the selected row is converted into a Double and placed
                ' unquoted in the DELETE statement, so it must be numeric.
                ans = CStr(Lst_Doc.SelectedItems(0).SubItems(1).Text)
                If MessageBox.Show("Are You Sure You Want To Delete?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    rmv.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, RootPath, 0)

                    ' The row is removed from the list only when the delete counts as successful,
                    ' using the same rule as the uploads: an affected row or an empty LastMessage.
                    ' Otherwise the message is shown and the list is left unchanged.
                    If CInt(rmv.ExecuteNonQueryNew(AppSettings.ReportSubtitle, "DELETE FROM tbl_uploaddocument where Document_id=" & ans, AppSettings.LastMessage, Nothing)) > 0 Or CStr(AppSettings.LastMessage) = "" Then
                        Lst_Doc.Items.Remove(Lst_Doc.SelectedItems(0))
                    Else

                        MsgBox(AppSettings.LastMessage)
                    End If

                End If


            ElseIf e.KeyCode = Keys.Enter Then
                ViewDocument()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns 19 when XBRL.IsBranch is set. Otherwise it returns the Rx4 value from the first row
    ''' of tbl_mstsession, passed through Clean, then CDbl, then CInt. An empty table makes Rows(0)
    ''' throw, and the exception goes to the caller.
    ''' </summary>
    Private Function LimitHTML() As Integer
        Dim res1 As Integer
        If XBRL.IsBranch Then
            res1 = 19
        Else
            rmv.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, RootPath, 0)
            Dim ds11 As New DataTable
            rmv.GetDataTable(AppSettings.ReportSubtitle, "SELECT Rx4 FROM tbl_mstsession", AppSettings.LastMessage, ds11, "tbl_mstsession")
            res1 = CInt(CDbl(Clean(ds11.Rows(0)("Rx4"))))
        End If
        Return res1

    End Function

    ''' <summary>
    ''' Opens the selected document in another form and closes this one. Modes 0 and 3 do nothing.
    ''' Only the first selected item is used.
    ''' </summary>
    Private Sub ViewDocument()

        If Me.FormNo <> 0 Then
            If Me.FormNo <> 3 Then
                Dim sel As ListView.SelectedListViewItemCollection
                Dim i As Integer
                sel = Lst_Doc.SelectedItems
                i = sel.Count
                If i > 0 Then
                    ShowProgress(0, 100)
                    ToStr("Attach Document View Document Start. Time :-", 0, 0)

                    Dim ds As New DataSet
                    rmv.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, RootPath, 0)
                    ' Fetches the stored bytes by the selected Document_ID, doubling any single
                    ' quote so the value stays inside the SQL string literal.
                    rmv.GetDataSet_Word(AppSettings.ReportSubtitle, "Select Document_ID, Document, Document_Path from tbl_uploaddocument where Document_ID='" & Replace(Lst_Doc.SelectedItems(0).SubItems(1).Text, "'", "''") & "'", AppSettings.LastMessage, ds, "tbl_uploaddocument")

                    ' The Document folder is emptied by deleting and recreating it, so files from
                    ' earlier views do not build up. If the delete fails, the folder is kept and
                    ' files with the same ID are overwritten.
                    If Directory.Exists(RootPath & "\Document") Then
                        Try
                            Directory.Delete(RootPath & "\Document", True)
                        Catch ex As Exception

                        End Try

                    End If
                    If Directory.Exists(RootPath & "\Document") = False Then
                        Directory.CreateDirectory(RootPath & "\Document")
                    End If

                    For Each row As DataRow In ds.Tables(0).Rows
                        Try
                            ToStr("Attach Document View Document File fop Time :-", 0, 0)

                            ' Every stored document is written as <Document_ID>.doc, whatever its
                            ' real type. The target form is told the type separately through
                            ' SendOption1.
                            Using stream As FileStream = New FileStream(RootPath & "\Document\" & row("Document_ID") & ".doc", FileMode.Create)

                                Dim theColumn As Byte() = row!Document

                                stream.Write(theColumn, 0, theColumn.Length)
                                stream.Close()
                            End Using

                            Dim s As String = GetFileName(FileToStr(RootPath & "\Document\" & row("Document_ID") & ".doc"))

                            ' In modes 1 and 2, an already visible Word or Excel form is reused
                            ' and given the new file. Otherwise a new form is created according to
                            ' the routing flags set by sendoption.
                            If Me.FormNo = 1 AndAlso FormRegistry.WordForm IsNot Nothing AndAlso FormRegistry.WordForm.Visible Then
                                FormRegistry.WordForm.Focus()
                                ' The Document_Path is checked for the text "doc". Any match,
                                ' including "docx" or a folder name that contains it, selects
                                ' option 1; everything else selects 0.
                                If LCase(Lst_Doc.SelectedItems(0).SubItems(2).Text).Contains("doc") Then
                                    FormRegistry.WordForm.SendOption1(1)
                                Else
                                    FormRegistry.WordForm.SendOption1(0)
                                End If
                                ' The number passed along is read from the selected item's
                                ' SubItems(3) and rounded to an Integer through CDbl and then
                                ' CInt.
                                FormRegistry.WordForm.sendoption(s, CInt(CDbl(Lst_Doc.SelectedItems(0).SubItems(3).Text)))
                            ElseIf Me.FormNo = 2 AndAlso FormRegistry.ExcelForm IsNot Nothing AndAlso FormRegistry.ExcelForm.Visible Then
                                FormRegistry.ExcelForm.Focus()
                                FormRegistry.ExcelForm.SendOption1()
                                FormRegistry.ExcelForm.sendoption(s, CInt(CDbl(Lst_Doc.SelectedItems(0).SubItems(3).Text)))
                            ElseIf LoadMailClient Then
                                If LCase(Lst_Doc.SelectedItems(0).SubItems(2).Text).Contains("doc") Then
                                    Dim frmDoc As Object
                                    ' Review products always get Frm_WordRev. Base products get it
                                    ' only when LimitHTML returns 1. Because And evaluates both
                                    ' sides, LimitHTML runs, and may query tbl_mstsession, for
                                    ' every non-Review product.
                                    If XBRL.ProductType = XBRL.PType.Review Then
                                        FormRegistry.WordRevForm = New Frm_WordRev
                                        frmDoc = FormRegistry.WordRevForm
                                    Else
                                        If XBRL.ProductType = XBRL.PType.Base And LimitHTML() = 1 Then
                                            FormRegistry.WordRevForm = New Frm_WordRev
                                            frmDoc = FormRegistry.WordRevForm
                                        Else
                                            FormRegistry.WordForm = New Frm_Word
                                            frmDoc = FormRegistry.WordForm
                                        End If
                                    End If
                                    ' The MDI parent and the option are set before Show, and the
                                    ' file is passed after Show.
                                    frmDoc.MdiParent = FormRegistry.MainForm
                                    frmDoc.SendOption1(1)
                                    ToStr("CST Tagging Screen", 0, 0)
                                    frmDoc.Show()
                                    frmDoc.sendoption(s, CInt(CDbl(Lst_Doc.SelectedItems(0).SubItems(3).Text)))
                                Else
                                    Dim frmDoc As Object
                                    If XBRL.ProductType = XBRL.PType.Review Then
                                        FormRegistry.WordRevForm = New Frm_WordRev
                                        frmDoc = FormRegistry.WordRevForm
                                    Else
                                        If XBRL.ProductType = XBRL.PType.Base And LimitHTML() = 1 Then
                                            FormRegistry.WordRevForm = New Frm_WordRev
                                            frmDoc = FormRegistry.WordRevForm
                                        Else
                                            FormRegistry.WordForm = New Frm_Word
                                            frmDoc = FormRegistry.WordForm
                                        End If
                                    End If
                                    frmDoc.MdiParent = FormRegistry.MainForm
                                    frmDoc.SendOption1(0)
                                    ToStr("CST Tagging Screen", 0, 0)
                                    frmDoc.Show()
                                    frmDoc.sendoption(s, CInt(CDbl(Lst_Doc.SelectedItems(0).SubItems(3).Text)))
                                End If
                            ElseIf XBRLUploader Then
                                FormRegistry.ExcelForm = New Frm_Excel
                                FormRegistry.ExcelForm.MdiParent = FormRegistry.MainForm
                                FormRegistry.ExcelForm.SendOption1()
                                ToStr("CST Tagging Screen", 0, 0)
                                FormRegistry.ExcelForm.Show()
                                FormRegistry.ExcelForm.sendoption(s, CInt(CDbl(Lst_Doc.SelectedItems(0).SubItems(3).Text)))
                            ElseIf ISCSTTAG Then
                                FormRegistry.TaxTagForm = New frm_TaxTag
                                FormRegistry.TaxTagForm.MdiParent = FormRegistry.MainForm
                                ToStr("CST Tagging Screen", 0, 0)
                                FormRegistry.TaxTagForm.Show()
                                FormRegistry.TaxTagForm.sendoption(s, CInt(CDbl(Lst_Doc.SelectedItems(0).SubItems(3).Text)))
                            ElseIf AuthTagging Then
                                FormRegistry.CustomTaggingForm = New frm_cstmTagging
                                FormRegistry.CustomTaggingForm.MdiParent = FormRegistry.MainForm
                                FormRegistry.CustomTaggingForm.SendOption1()
                                ToStr("CST Tagging Screen", 0, 0)
                                FormRegistry.CustomTaggingForm.Show()
                                FormRegistry.CustomTaggingForm.sendoption(s, CInt(CDbl(Lst_Doc.SelectedItems(0).SubItems(3).Text)))
                            ElseIf CreateDBCopy Then
                                ' Frm_CstmTaggingWord also receives Rebuild. Here the number is
                                ' passed as a Double without rounding it to an Integer.
                                FormRegistry.SharedObject = New Frm_CstmTaggingWord
                                FormRegistry.SharedObject.MdiParent = FormRegistry.MainForm
                                If LCase(Lst_Doc.SelectedItems(0).SubItems(2).Text).Contains("doc") Then
                                    FormRegistry.SharedObject.SendOption1(1, Rebuild)
                                Else
                                    FormRegistry.SharedObject.SendOption1(0, Rebuild)
                                End If
                                ToStr("CST Tagging Screen", 0, 0)
                                FormRegistry.SharedObject.Show()
                                FormRegistry.SharedObject.sendoption(s, CDbl(Lst_Doc.SelectedItems(0).SubItems(3).Text))
                            End If

                            ' Closing here also disposes this form through FormClosing. Exit For
                            ' stops after the first row, and any exception is shown and also ends
                            ' the loop.
                            Me.Close()
                            Exit For
                        Catch ex As Exception
                            MessageBox.Show(ex.ToString(), "Caption")
                            Exit For
                        End Try
                    Next
                    HideProgress()

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' A double-click opens the selected document in the same way as the Enter key.
    ''' </summary>
    Private Sub Lst_Doc_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lst_Doc.MouseDoubleClick
        ViewDocument()
    End Sub


End Class
