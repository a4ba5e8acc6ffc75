Imports System.IO
Imports AdvancedDataGridView

''' <summary>
''' frm_NewTagging1: the names, lookups and editor calls its other pieces use and no file defined, written from those
''' calls. Table, column and procedure names the code shows no value for stand for themselves.
''' </summary>
Partial Public Class frm_NewTagging1

    ''' <summary>Closed after an import error; the pieces only ever close it.</summary>
    Private ConnectionString As OleDbConnection
    Private n1, n2 As Object
    Private ReadOnly _objTables As New Dictionary(Of TreeGridNode, ArrayList)

    ''' <summary>InitialiseConn takes the startup path of the connection string here.</summary>
    Private ReadOnly AppPass As String = Application.StartupPath
    Private Const StrQueCapt As String = "StrQueCapt"
    Private Const StrCapit As String = "StrCapit"
    Private Const StrAdtAll As String = "StrAdtAll"
    Private Const StrCapitalY1 As String = "StrCapitalY1"
    Private Const StrCaptName As String = "StrCaptName"
    Private Const StrThreeSale As String = "StrThreeSale"
    Private Const StrDirSma As String = "StrDirSma"
    ''' <summary>The inverted comma a caption may start with.</summary>
    Private Const StrInvCma As String = "'"
    Private Const DownActivity As String = "DownActivity"
    Private Const DownXBRLChild As String = "DownXBRLChild"
    Private Const DownConOuttoIndChange As String = "DownConOuttoIndChange"
    Private Const TitleChange As String = "TitleChange"
    Private Const GroupingID As String = "GroupingId"
    Private Const Note As String = "Note"
    Private Const IsEditable As String = "IsEditable"
    Private Const MAIN_FFF As String = "MAIN_FFF"
    Private Const InstanceType As String = "InstanceType"
    Private Const ac_StmtNoteVal As String = "ac_StmtNoteVal"
    Private Const ac_IsOverall As String = "ac_IsOverall"
    Private Const ac_OverallComment As String = "ac_OverallComment"
    Private Const ac_RowIndx As String = "ac_RowIndx"
    Private Const ac_Value As String = "ac_Value"
    Private Const ac_IsLineItems As String = "ac_IsLineItems"
    Private Const ShowErrorDB As String = ""

    ''' <summary>Message texts; their table is not part of the source.</summary>
    Private NotInheritable Class MsgInfo
        Public Const MsgInfo0 As String = ""
        Public Const MsgInfo9 As String = ""
    End Class

    ''' <summary>The accounting year the note file belongs to.</summary>
    Private ReadOnly Property AccCycle As String
        Get
            Return CStr(AppSettings.Current)
        End Get
    End Property

    Private ReadOnly DirNotat As New NoteFolder
    ''' <summary>After the encrypted note is loaded, the RTF copy a Word import left in the company folder is stale.</summary>
    Private NotInheritable Class NoteFolder
        Public Sub LoadNotatRft()
            Dim rtf As String = GetAppDataDir() & AppSettings.CompanyId & "\NT.RTF"
            If File.Exists(rtf) Then File.Delete(rtf)
        End Sub
    End Class

    Private Function SelItemID(ByVal key As String) As String
        Return key
    End Function
    Private Function fDictionary(ByVal key As String) As String
        Return key
    End Function

    ''' <summary>The list each top node carries (description, table copies, pointer values), made on first use.</summary>
    Private Function GetObjTable(ByVal node As TreeGridNode) As ArrayList
        If Not _objTables.ContainsKey(node) Then _objTables(node) = New ArrayList
        Return _objTables(node)
    End Function
    Private Function GetNodeName(ByVal node As TreeNode) As String
        Return node.Text
    End Function
    Private Function GetName(ByVal node As TreeNode) As String
        Return node.Name
    End Function

    ''' <summary>The dropdown rows of an element under one rule (tblDropDown: id, CSID1, InConceptID, Value).</summary>
    Private Function DropDownRows(ByVal ds As DataSet, ByVal elementId As Object, ByVal ruleId As Object, Optional ByVal concept As String = Nothing) As DataRow()
        Dim filter As String = "id = '" & Trim(XRBRL(elementId)) & "' and CSID1 = '" & XRBRL(ruleId) & "'"
        If concept IsNot Nothing Then filter &= " and InConceptID = '" & concept & "'"
        Return ds.Tables("tblDropDown").Select(filter)
    End Function
    Private Function fXRBRLCountDatatable(ByVal ds As DataSet, ByVal elementId As Object, ByVal ruleId As Object) As Integer
        Return DropDownRows(ds, elementId, ruleId).Length
    End Function
    Private Function fXRBRLValueDatatable(ByVal ds As DataSet, ByVal elementId As Object, ByVal ruleId As Object) As Object
        Dim rows() As DataRow = DropDownRows(ds, elementId, ruleId)
        Return If(rows.Length > 0, rows(0)("Value"), "")
    End Function
    ''' <summary>The value the node's rule keeps for one kind ("IC" item type, "LN" …).</summary>
    Private Function fXRBRLDType(ByVal node As TreeGridNode, ByVal kind As String) As String
        Dim rows() As DataRow = _dataSet.Tables("tblDropDown").Select("CSID1 = '" & XRBRL(node.Tag) & "' and InConceptID = '" & kind & "'")
        Return If(rows.Length > 0, XRBRL(rows(0)("Value")), "")
    End Function
    Private Function fXRBRLDropDownValue(ByVal node As TreeGridNode, ByVal elementId As Object) As Integer
        Return DropDownRows(_dataSet, elementId, node.Tag).Length
    End Function
    Private Function fXRBRLSrNo(ByVal node As TreeGridNode, ByVal elementId As String) As Integer
        Return CInt(Val(XRBRL(node.Cells(1).Value)))
    End Function
    Private Function rzLoadUserWiseQuery(ByVal ds As DataSet, ByVal sql As String, ByVal userWise As Boolean) As OleDbDataAdapter
        Return New OleDbDataAdapter(sql, _connectionString)
    End Function

    ''' <summary>The wait form runs on this thread: let it paint before the work goes on.</summary>
    Private Sub StopWaitFormThread()
        Application.DoEvents()
    End Sub
    Private Function RStrng(ByVal value As Object) As String
        Return CStr(value)
    End Function
    Private Function GetDir(ByVal connection As String, ByVal companyId As String, ByVal suffix As String) As String
        Return connection & companyId & suffix
    End Function
    Private Sub default_WebCombo(ByVal combo As ComboBox, ByVal index As Integer)
        If index < combo.Items.Count Then combo.SelectedIndex = index
    End Sub

    Private Function GetApplicationFile() As OpenFileDialog
        Return New OpenFileDialog
    End Function
    Private Function GetFullFileName(ByVal dialog As OpenFileDialog) As String
        Return dialog.FileName
    End Function

    Private Sub htmlEditor(ByVal editor As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl, ByVal html As String)
        editor.BodyHtml = html
    End Sub
    Private Sub InitializeHtml(ByVal editor As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl)
        editor.BodyHtml = ""
    End Sub
    Private Sub SetStyled(ByVal editor As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl, ByVal html As String)
        editor.InnerHtml = html
    End Sub
    Private Function CheckFrmEdit(ByVal editor As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl) As Boolean
        Return editor.IsDirty
    End Function
    Private Function CanPasteLink(ByVal editor As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl) As Boolean
        Return Clipboard.ContainsText()
    End Function
    ''' <summary>The text of an RTF file as HTML paragraphs.</summary>
    Private Function ConvertHTMLto(ByVal rtfPath As String) As String
        Using box As New RichTextBox
            box.LoadFile(rtfPath)
            Dim html As New System.Text.StringBuilder
            For Each line As String In box.Lines
                html.Append("<p>").Append(System.Net.WebUtility.HtmlEncode(line)).Append("</p>")
            Next
            Return html.ToString()
        End Using
    End Function

    Private Function CreateTable() As DataTable
        Return New DataTable
    End Function
    Private Function ShowError(ByVal message As String) As DialogResult
        Return MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function
    ''' <summary>A date kept as its serial day number.</summary>
    Private Function NumberToDate(ByVal serial As Double) As Date
        Return Date.FromOADate(serial)
    End Function
    ''' <summary>A number kept as text, negative ones included; blank gives 0.</summary>
    Private Function ConvertToDoubleNeg(ByVal text As String) As Double
        Return ConvertToDouble(text)
    End Function
End Class
