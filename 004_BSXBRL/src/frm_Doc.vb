' Opens a document in this form: a Word file in the rich-text editor wrd1, a spreadsheet in
' exlnew, or, through sendOption, a file in a ReoGrid viewer. For spreadsheets, SendOption1 sets
' rptname first. exlnew_Load1 then fetches a dataset for that name from the remote server, reads
' the label column and highlights cells whose addresses the dataset lists. GetAddress and
' GetLabelName build cell addresses as strings, and extractRow, extractColumn and findRangeStart
' parse them back, so these methods must agree on one format. Clicking the sheet or moving the
' pointer off it protects the active sheet again.
Imports DevExpress.XtraSpreadsheet
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Formula
Imports unvell.ReoGrid.Editor
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Model
Public Class frm_Doc
    ''' <summary>
    ''' Mode flags set by SendOption1: once it has run, one is True and the other False, marking
    ''' Word or spreadsheet mode.
    ''' </summary>
    Public TagfrmExl As Boolean = False
    Public TagFrmWrd As Boolean = False
    ''' <summary>
    ''' Report name, set from the id in SendOption1. It is the key for GetDocDataSet and the prefix
    ''' of every address string.
    ''' </summary>
    Dim rptname As String
    Dim objRS As RemoteClass.RemoteServer = New RemoteClass.RemoteServer
    Dim dt_Mst As DataTable
    Dim dt_Amend As DataTable
    Dim ds_AA As DataSet
    Dim newdoc As DevExpress.XtraRichEdit.API.Native.Document
    ''' <summary>
    ''' One-based column of the label cell, read from the dataset in frm_Doc_Load1; GetLabelName
    ''' subtracts 1 to index cells.
    ''' </summary>
    Public LabelCol As Integer = 0
    ''' <summary>
    ''' No Handles clause, so exlnew_Load1 calls it once ds_AA is filled; takes HD_Val from row 373
    ''' of table "17489" as LabelCol.
    ''' </summary>
    Private Sub frm_Doc_Load1(sender As Object, e As EventArgs)
        Dim dr As DataRow = ds_AA.Tables("17489").Rows(373)
        LabelCol = zVal(dr("HD_Val"))
    End Sub
    Public Sub sendOption(ByVal pth As String, nme As String)
        Try
            Me.Text = nme
            Me.TextBox1.Text = pth
            ' Loads the file in Excel 2007 format, then renames its "Sheet 1" worksheet to
            ' rptname; failures are swallowed after the title and path text are already set.
            Me.ReoGridControl1.Load(pth, unvell.ReoGrid.IO.FileFormat.Excel2007)
            ReoGridControl1_Load1(pth)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Column "2" of each row holds an address. The first table passes 43844, which SetColor paints
    ''' unconditionally; the second passes 53844.5, so its "UNDL-COA" addresses are painted only
    ''' when the cell amount matches.
    ''' </summary>
    Private Sub Content_to_grid()
        Dim Item As DataRow
        For Each Item In ds_AA.Tables("12642").Rows
            SetColor(Clean(Item("2")), 43844)
        Next
        For Each Item In ds_AA.Tables("12683").Rows
            SetColor(Clean(Item("2")), 53844.5)
        Next
    End Sub
    Public Sub SendOption1(OpenType As Integer, pth As String, nme As String, Optional id As Integer = 0)
        ' The integer id becomes text here, before exlnew_Load1 queries the dataset by rptname.
        rptname = Trim(id)
        ' OpenType 0 opens a Word document; any other value opens a spreadsheet.
        If OpenType = 0 Then
            TagFrmWrd = True
            TagfrmExl = False
            ShowError("✱legacy format wrd form opened✱")
            zInitWrd1(wrd1)
            Try
                ShowError("✱trying to open legacy format wrd - mockup✱" & pth)
                Dim z = JustOpenWrd(wrd1, pth)
                newdoc = wrd1.Document
                ShowError("✱legacy format wrd opened" & pth)
            Catch ex As Exception
                ' Word load errors are only passed to ShowError; wrd1 is still made visible
                ' afterwards.
                ShowError("✱Error in opening legacy word document — wrd1.LoadDocument ③✱" & Me.AccessibleDescription & ex.Message & "✱" & zError(ex))
            End Try
            wrd1.Visible = True
        Else

            TagFrmWrd = False
            TagfrmExl = True
            ShowError("✱open legacy format xls form opened✱")
            Try
                zInitXls1(exlnew)
                Dim Arry = JustOpenXls(exlnew, pth)
                ' Called directly after opening, so the highlight pass runs on the loaded
                ' workbook; errors from the data fetch also land in the message box below.
                exlnew_Load1(exlnew, EventArgs.Empty)
            Catch ex As Exception
                Dim dr As DialogResult = MessageBox.Show("✱Error in opening legacy excel document — exl.LoadDocument ④✱" & ex.Message)
            End Try
        End If


        Me.WindowState = FormWindowState.Maximized
    End Sub
    Private Sub ReoGridControl1_Load1(ByVal e As String)
        Try
            zGetWorksheetObj(ReoGridControl1, "Sheet 1").Name = rptname
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: the connection is set up before the fetch, and ds_AA must be filled before
    ''' frm_Doc_Load1 and Content_to_grid read it.
    ''' </summary>
    Private Sub exlnew_Load1(sender As Object, e As EventArgs)
        objRS.InitialiseConn(Connection, ConnectionString & "ModBSXBRL.dll", CurUser, Edition)
        ds_AA = objRS.GetDocDataSet(rptname, Connection, ConnectionStatus)
        frm_Doc_Load1(sender, e)
        Call Content_to_grid()
    End Sub
#Region "Unused Below"
    Private Sub btn_Load_Click1(sender As Object, e As EventArgs) Handles btn_Load.Click
        Dim fd As OpenFileDialog = New OpenFileDialog()
        fd.Title = "Select file"
        Dim result As DialogResult = fd.ShowDialog()

        If fd.FileName <> "" Then
            sendOption(fd.FileName, fd.FileName.Substring(fd.FileName.LastIndexOf("\") + 1))
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Builds the format the extract functions parse: rptname, "!", one-based row, ",", one-based
    ''' column, a separator, then the one-based sheet index. A cell at RowIndex 4, ColumnIndex 2 on
    ''' sheet index 1 gives 5, 3 and 2. CurYr must be a Spreadsheet Cell, or CType throws.
    ''' </summary>
    Function GetAddress(CurYr As Object) As String
        Dim rslt As String = ""
        rslt = rptname & "!" & CStr(CType(CurYr, DevExpress.Spreadsheet.Cell).RowIndex + 1) & "," & CStr(CType(CurYr, DevExpress.Spreadsheet.Cell).ColumnIndex + 1) & "" & CStr(exlnew.ActiveWorksheet.Index + 1)

        Return rslt
    End Function
    ''' <summary>
    ''' Returns a label value and its address for the active row. A value of at least 11000000 in
    ''' column LabelCol wins outright. Otherwise the leftmost cell before the active column with a
    ''' value of at least 4000000 is used.
    ''' </summary>
    Function GetLabelName() As List(Of String)
        GetLabelName = New List(Of String)
        Try
            If Val(Clean(exlnew.ActiveWorksheet.Cells(exlnew.ActiveCell.RowIndex, LabelCol - 1).Value)) >= 11000000 Then
                GetLabelName.Add(exlnew.ActiveWorksheet.Cells(exlnew.ActiveCell.RowIndex, LabelCol - 1).Value.ToString())
                GetLabelName.Add(rptname & "!" & CStr(exlnew.ActiveCell.RowIndex + 1) & "," & CStr(LabelCol) & "" & CStr(exlnew.ActiveWorksheet.Index + 1))
                Return GetLabelName
            End If

            For i As Integer = 0 To exlnew.ActiveCell.ColumnIndex - 1
                If Val(Clean(exlnew.ActiveWorksheet.Cells(exlnew.ActiveCell.RowIndex, i).Value)) >= 4000000 Then
                    GetLabelName.Add(exlnew.ActiveWorksheet.Cells(exlnew.ActiveCell.RowIndex, i).Value.ToString())
                    GetLabelName.Add(rptname & "!" & CStr(exlnew.ActiveCell.RowIndex + 1) & "," & CStr(i + 1) & "" & CStr(exlnew.ActiveWorksheet.Index + 1))
                    Return GetLabelName
                End If
            Next
            ' No qualifying cell gives two empty entries.
            GetLabelName.Add("")
            GetLabelName.Add("")
        Catch ex As Exception
            ' Any exception gives "Not Found" with an empty address.
            GetLabelName.Add("Not Found")
            GetLabelName.Add("")
        End Try

        Return GetLabelName
    End Function
    Private Sub frm_Doc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.Dispose(True)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Paints the addressed cell BurlyWood. For "UNDL-COA" addresses with any amount but 43844, it
    ''' paints only when amnt equals the cell value or its display text, with either sign. Commas
    ''' and periods are stripped from the display text, so "1,234.50" compares as 123450. Errors are
    ''' swallowed.
    ''' </summary>
    Public Sub SetColor(Relat As String, Optional amnt As Double = -0.99999)
        Try
            Dim ro As Integer = extractRow(Relat)
            Dim col As Integer = extractColumn(Relat)
            Dim rangenameStartPos As Integer = findRangeStart(Relat)
            If Relat.Contains("UNDL-COA") And (amnt = 43844) = False Then
                If amnt = zVal(Clean(exlnew.Document.Worksheets(ro).Cells(col, rangenameStartPos).Value)) Or amnt = -zVal(Clean(exlnew.Document.Worksheets(ro).Cells(col, rangenameStartPos).Value)) Or amnt = zVal(Clean(exlnew.Document.Worksheets(ro).Cells(col, rangenameStartPos).DisplayText).Replace(",", "").Replace(".", "")) Or amnt = -zVal(Clean(exlnew.Document.Worksheets(ro).Cells(col, rangenameStartPos).DisplayText).Replace(",", "").Replace(".", "")) Then
                    exlnew.Document.Worksheets(ro).Cells(col, rangenameStartPos).FillColor = Color.BurlyWood
                End If
            Else
                exlnew.Document.Worksheets(ro).Cells(col, rangenameStartPos).FillColor = Color.BurlyWood
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The column number sits between the first "," and the last separator; it is returned
    ''' zero-based, or -1 if parsing fails.
    ''' </summary>
    Private Function findRangeStart(Relat As String) As Integer
        Try
            Return CInt(zVal(Relat.Substring(Relat.IndexOf(",") + 1, Relat.LastIndexOf("") - (Relat.IndexOf(",") + 1))) - 1)
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' The number after the last separator is the one-based sheet index; it is returned zero-based
    ''' and selects the worksheet.
    ''' </summary>
    Private Function extractRow(Relat As String) As Integer
        Try
            Return CInt(zVal(Relat.Substring(Relat.LastIndexOf("") + 1)) - 1)
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' The number between "!" and "," is the one-based row; it is returned zero-based and passed as
    ''' the row argument of Cells.
    ''' </summary>
    Private Function extractColumn(Relat As String) As Integer
        Try
            Return CInt(zVal(Relat.Substring(Relat.IndexOf("!") + 1, Relat.IndexOf(",") - (Relat.IndexOf("!") + 1))) - 1)
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Undoes SetColor for the same address by clearing the fill, with no amount check.
    ''' </summary>
    Public Sub RemoveColor(Relat As String)
        Try
            Dim ro As Integer = extractRow(Relat)
            Dim col As Integer = extractColumn(Relat)
            Dim rangenameStartPos As Integer = findRangeStart(Relat)
            exlnew.Document.Worksheets(ro).Cells(col, rangenameStartPos).FillColor = Color.Empty
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the control editable but protects an unprotected active sheet with sheetpass, granting
    ''' no permissions.
    ''' </summary>
    Private Sub exlnew_Click(sender As Object, e As EventArgs) Handles exlnew.Click
        ExlNew.ReadOnly = False
        If Not ExlNew.ActiveWorksheet.IsProtected Then
            ExlNew.ActiveWorksheet.Protect(sheetpass, DevExpress.Spreadsheet.WorksheetProtectionPermissions.None)
        End If
    End Sub

    Private Sub exlnew_KeyDown(sender As Object, e As KeyEventArgs) Handles exlnew.KeyDown
        ' Key code 45 is Keys.Insert, so Ctrl+Insert is swallowed.
        If e.Control And CInt(e.KeyCode) = 45 Then
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Click handler's protection when the pointer leaves the control.
    ''' </summary>
    Private Sub exlnew_MouseLeave(sender As Object, e As EventArgs) Handles exlnew.MouseLeave
        ExlNew.ReadOnly = False
        If Not ExlNew.ActiveWorksheet.IsProtected Then
            ExlNew.ActiveWorksheet.Protect(sheetpass, DevExpress.Spreadsheet.WorksheetProtectionPermissions.None)
        End If
    End Sub
End Class
