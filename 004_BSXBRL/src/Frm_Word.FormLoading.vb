' Loads the form's data at startup and links the taxonomy tree, the linked-table list, the report
' windows and the HTML editor. On Load, the year column is set first. LoadDataSets then fills or
' reuses the shared AppSettings.ExportData and appends fresh lookup tables, LoadLastResult sets
' _selectedPeriod from DocumentType, the taxonomy tree is rebuilt, and LocateNode reselects a row.
' AppSettings.ExportData is the state nearly every method here reads, so LoadDataSets must run
' before PopulateLinkList, OpenReportForm or LocateNode. A ReportKind of "REO" or "Wp" selects one
' set of tables and server calls, and any other value selects the alternative set.
Imports SpiceLogic.WinHTMLEditor
Imports SGMLReaderDll
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Services
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Spreadsheet
Imports RemoteClass
Imports WebControlCS
Imports System.Web.HttpServerUtility
Imports System.Security.Cryptography
Imports System.Linq
Imports DevExpress.XtraRichEdit.API.Layout
Imports Microsoft.VisualBasic.Logging
Imports Brasatia.CGST.ENTITY
Imports HtmlToXamlConverter
Imports App

Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts on one pending auto-save request. It raises this window, filters a report table by a
    ''' key built from DecimalPlaces, maps the row's Cells_3 through NodePaths to a tree path, and
    ''' selects that node using Cells_10. Any exception is swallowed.
    ''' </summary>
    Public Sub LocateNode()
        Try
            ' And, not AndAlso, so all three operands are evaluated. A DecimalPlaces of 0 or an
            ' empty tree skips the whole step.
            If AppSettings.IsAutoSave And AppSettings.DecimalPlaces > 0 And tgv_Taxonomy.Nodes.Count > 0 Then
                Dim Row As DataRow()
                Dim hwnd As IntPtr = Me.Handle
                ' Brings this form's window to the foreground through the native call; the
                ' returned value is not checked.
                Dim activated As Integer = Interop.SetForegroundWindow(hwnd.ToInt32())
                ' Cleared before the lookup, so the request is consumed even when no matching row
                ' is found.
                AppSettings.IsAutoSave = False
                Row = Nothing
                If AppSettings.ReportKind = "REO" Or AppSettings.ReportKind = "Wp" Then
                    ' The filter is a fixed prefix string with DecimalPlaces appended. For
                    ' example, DecimalPlaces 5 appends "5". REO and Wp read this table; other
                    ' kinds read the one in the Else branch.
                    Row = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28053) & AppSettings.DecimalPlaces)
                Else
                    Row = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(367164)).Select(ManifestDataHolder.GetString2(28053) & AppSettings.DecimalPlaces)
                End If
                If Row.Length > 0 Then
                    ' Only the first matching row is used. Its Cells_3 value is the key into
                    ' NodePaths, and a Nothing result skips the selection.
                    Dim elemrow As String = CStr(NodePaths(CStr(Row(0)("Cells_3"))))
                    If elemrow IsNot Nothing Then
                        SelectNodeByPath(elemrow, CStr(Row(0)("Cells_10")), True, False)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the connection, reads the first DocURL row of DocumentType and sets _selectedPeriod.
    ''' Rows(0) throws when the query returns no rows, and that exception reaches OnFormLoad2's
    ''' handler.
    ''' </summary>
    Private Function LoadLastResult() As String
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetValue(), EnumLookup.GetInt(375536))
        Dim FileByteArr() As Byte = _remoteServer.GetDataTableNew(AppSettings.Connection, "select top 1 DocURL from DocumentType", AppSettings.ConnectionStatus)
        Dim docurlname As String
        Dim CurrentDt As DataRow
        CurrentDt = WebControlCS.DataSetCodec.DecompressDataTable(FileByteArr).Rows(0)
        ' IIf compares the cleaned DocURL with the first constant. On a match _selectedPeriod gets
        ' that constant, otherwise the second, so _selectedPeriod only ever holds one of these two
        ' strings.
        _selectedPeriod = CStr(IIf(StringConverter2.AsString(SessionState.Clean(CurrentDt("DocURL"))) = ManifestDataHolder.GetString2(107292), ManifestDataHolder.GetString2(107292), ManifestDataHolder.GetString2(107313)))
        Return docurlname
    End Function
#Region "GetBookMark"
    ''' <summary>
    ''' Replaces _changedNodes with a new ArrayList and appends 34 strings in a fixed order. Each
    ''' string's position is set by its place in this sequence, so inserting, removing or reordering
    ''' an entry shifts the position of every entry after it.
    ''' </summary>
    Private Sub LoadColumnIndexes()
        _changedNodes = New ArrayList()
        ' ArrayList.Add returns the zero-based index of the new entry. This first string is at 0,
        ' the next at 1, and so on up to 33 for the last one added.
        Dim nBSXBRL_NAMESPACE As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(368948))
        Dim nBSXBRL_SCHEMA_LINKBASE As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369027))
        Dim nBSXBRL_PRESENTATION_LINKBASE As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369148))
        Dim nBSXBRL_CALCULATION_LINKBASE As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369251))
        Dim nBSXBRL_DEFINITION_LINKBASE As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369330))
        Dim nBSXBRL_LABEL_LINKBASE As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369389))
        Dim nBSXBRL_CONTEXT As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369474))
        Dim nBSXBRL_FACT As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369610))
        Dim nBSXBRL_UNITS As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369721))
        Dim nBSXBRL_MESSAGES As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369750))
        Dim nBSXBRL_MSG As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369853))
        Dim nBSXBRL_MESSAGE As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(369956))
        Dim nBSXBRL_DEFMESSAGES As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(370029))
        Dim nBSXBRLSTRUCT_Extension As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(370124))
        Dim nBSXBRLSTRUCT_Extension_Dir As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(370308))
        Dim nBSXBRLSTRUCT_Extension_File As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(157965))
        Dim nBSXBRLSTRUCT_TextBlock As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(370425))

        Dim nBSXBRLSTRUCT_Dir As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(370631))
        Dim nBSXBRLSTRUCT_File As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(370823))
        Dim nBSXBRLSTRUCT_Href As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(127754))
        Dim nBSXBRLSTRUCT_ParentHref As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(370908))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371092))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_Dir As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371189))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_File As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371306))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_Element As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371385))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_ContextRef As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371480))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_UnitRef As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371515))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_DecimalAttribute As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(153755))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_ParentRef As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371580))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_Order As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371623))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_PreferredLabel As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371688))
        Dim nBSXBRLSTRUCT_RelationshipsAttributes_Weight As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371763))
        Dim nBSXBRL_Index33 As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371890))
        Dim nBSXBRL_Index34 As Integer = _changedNodes.Add(ManifestDataHolder.GetString2(371991))

    End Sub

#End Region
    ''' <summary>
    ''' Loads ExportData from the server only when it is still Nothing. ReportKind picks the Indas
    ''' or Ci call; XBRL.Type 1 receives a DataSet directly, and any other value receives compressed
    ''' bytes that are then decompressed. After that, four lookup tables are refreshed every time:
    ''' URL, SubTable, SubTableAssociate and TextBlockLoad.
    ''' </summary>
    Private Sub LoadDataSets()
        Try
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetValue(), EnumLookup.GetInt(376672))
            If AppSettings.ExportData Is Nothing Then
                If AppSettings.ReportKind = "REO" Or AppSettings.ReportKind = "Wp" Then
                    If XBRL.Type = 1 Then
                        AppSettings.ExportData = _remoteServer.GetExcelWordDataSetIndas_Global(AppSettings.Connection, AppSettings.ConnectionStatus, ManifestDataHolder.GetString2(388341))

                    Else
                        Dim byteDataSet() As Byte = _remoteServer.GetExcelWordDataSetIndas_Compress_Global(AppSettings.Connection, AppSettings.ConnectionStatus, ManifestDataHolder.GetString2(388341))
                        AppSettings.ExportData = WebControlCS.DataSetCodec.DecompressDataSet(byteDataSet)
                    End If
                Else
                    If XBRL.Type = 1 Then
                        AppSettings.ExportData = _remoteServer.GetExcelWordDataSetCi_Global(AppSettings.Connection, AppSettings.ConnectionStatus)
                    Else
                        Dim byteDataSet() As Byte = _remoteServer.GetExcelWordDataSetCi_Compress_Global(AppSettings.Connection, AppSettings.ConnectionStatus)
                        AppSettings.ExportData = WebControlCS.DataSetCodec.DecompressDataSet(byteDataSet)
                    End If
                End If
            End If
            ' In this query, colunm_cn falls back to datatable_name when it is null, so every
            ' returned row carries a non-null colunm_cn.
            Dim DocInfoByteArr() As Byte = _remoteServer.GetDataTableNew(AppSettings.Connection, "select datatable_name as column_name,nmtable as N,dmtable as D, case when colunm_cn is null then datatable_name else colunm_cn  end as colunm_cn,block,style,FY,type from DataTable_List", AppSettings.ConnectionStatus)
            Dim DocInfoDt As DataTable = WebControlCS.DataSetCodec.DecompressDataTable(DocInfoByteArr)
            ' Named so it takes the place of any existing "URL" table. The old one is removed
            ' first because DataTableCollection.Add throws on a duplicate table name.
            DocInfoDt.TableName = "URL"
            If AppSettings.ExportData.Tables.Contains("URL") Then
                AppSettings.ExportData.Tables.Remove("URL")
                ' ChangeDTToInt runs only when an older table of the same name was removed, that
                ' is, on a reload rather than the first load.
                CoreData.ChangeDTToInt(AppSettings.ExportData)
            End If
            AppSettings.ExportData.Tables.Add(DocInfoDt)

            ' GetDataTableNew1 returns a DataTable directly, whereas GetDataTableNew returns bytes
            ' that must go through DecompressDataTable.
            Dim SubTableData As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(470426), AppSettings.ConnectionStatus)
            SubTableData.TableName = "SubTable"
            If AppSettings.ExportData.Tables.Contains("SubTable") Then
                AppSettings.ExportData.Tables.Remove("SubTable")
                CoreData.ChangeDTToInt(AppSettings.ExportData)
            End If

            AppSettings.ExportData.Tables.Add(SubTableData)


            Dim SubTableAssData As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(470908), AppSettings.ConnectionStatus)
            SubTableAssData.TableName = "SubTableAssociate"
            If AppSettings.ExportData.Tables.Contains("SubTableAssociate") Then
                AppSettings.ExportData.Tables.Remove("SubTableAssociate")
                CoreData.ChangeDTToInt(AppSettings.ExportData)
            End If

            AppSettings.ExportData.Tables.Add(SubTableAssData)

            Dim TextBlockloadDt As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(218339), AppSettings.ConnectionStatus)
            TextBlockloadDt.TableName = "TextBlockLoad"
            If AppSettings.ExportData.Tables.Contains("TextBlockLoad") Then
                AppSettings.ExportData.Tables.Remove("TextBlockLoad")
                CoreData.ChangeDTToInt(AppSettings.ExportData)
            End If

            AppSettings.ExportData.Tables.Add(TextBlockloadDt)

        Catch ex As Exception
            ' An error ends the refresh early; any tables added before the failure stay in
            ' ExportData.
            Dim result As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(471394) & ex.Message)
        End Try
        ' Runs after the Try block whether or not it succeeded. REO passes the dataset to
        ' SessionState.ToStr, and every other kind passes it to InitDataSet.
        If AppSettings.ReportKind = "REO" Then
            SessionState.ToStr(AppSettings.ExportData, "")
        Else
            SessionState.InitDataSet(AppSettings.ExportData, "")
        End If
    End Sub
    ''' <summary>
    ''' Finds SubTable rows whose SubTableName matches the element ID. Exactly one match opens its
    ''' report directly. Zero or several matches fill Lst_LinkTbLists with one item per row and show
    ''' GroupBox3 so the user can choose; with zero matches the list is shown empty.
    ''' </summary>
    Private Sub PopulateLinkList(NodeElementID As String)
        Try

            Dim row2 As DataRow() = AppSettings.ExportData.Tables("SubTable").Select("SubTableName='" & SessionState.ToStr(NodeElementID) & "'")
            If row2.Length = 1 Then
                ' The id column of the single match is converted to Integer and used as the report
                ' ID. Exit Sub leaves GroupBox3 hidden.
                OpenReportForm(CInt(StringConverter2.AsString(SessionState.Clean(row2(0)(ManifestDataHolder.GetString2(471425))))))
                Exit Sub
            End If
            Dim i As Integer = 0
            Dim lst_Item As ListViewItem
            lst_Item = New ListViewItem()
            Lst_LinkTbLists.Items.Clear()
            For Each row As DataRow In row2
                ' The first column shows the row's id value and the sub-item shows ColName.
                ' OpenReportForm later uses that same id.
                Dim Dt_Item1 As ListViewItem.ListViewSubItem = CType(Lst_LinkTbLists.Items.Add(row(ManifestDataHolder.GetString2(471425))), ListViewItem).SubItems.Add(CStr(row("ColName")))
                i += 1
            Next
            GroupBox3.Visible = True
            Dim dtp As Boolean = Lst_LinkTbLists.Focus()
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(471432) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the report row by ID and reads its type column. For the first type, or for either
    ''' of two others, it opens a ReoGridForm in the main form's DockPanel1, passing the row's id
    ''' column, Cells_10 and a mode integer. When no row matches, nothing happens.
    ''' </summary>
    Private Sub OpenReportForm(ByVal ReportID As Integer)
        Try
            Dim reportTable As DataTable = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(20559))
            Dim filter As String = ManifestDataHolder.GetString2(230741) & SessionState.Clean(ReportID)
            Dim row As DataRow() = reportTable.Select(filter)
            If row.Length > 0 Then
                Dim reportType As String = Trim(StringConverter2.AsString(SessionState.Clean(row(0)(ManifestDataHolder.GetString2(158391)))))
                If reportType = ManifestDataHolder.GetString2(12224) Then
                    Dim reoForm As New ReoGridForm()
                    ' The window state comes from an integer cast to FormWindowState. The other
                    ' branch differs from this one only in its window-state and mode integers.
                    reoForm.WindowState = CType(EnumLookup.GetInt(376784), FormWindowState)
                    reoForm.AddTables(CInt(SessionState.Clean(row(0)(ManifestDataHolder.GetString2(75992)))), SessionState.Clean(row(0)("Cells_10")), EnumLookup.GetInt(376796), "")
                    reoForm.Show(FormRegistry.MdiForm.DockPanel1)
                ElseIf reportType = ManifestDataHolder.GetString2(361230) Or reportType = ManifestDataHolder.GetString2(361247) Then
                    Dim reoForm As New ReoGridForm()
                    reoForm.WindowState = CType(EnumLookup.GetInt(376816), FormWindowState)
                    reoForm.AddTables(CInt(SessionState.Clean(row(0)(ManifestDataHolder.GetString2(75992)))), SessionState.Clean(row(0)("Cells_10")), EnumLookup.GetInt(376828), "")
                    reoForm.Show(FormRegistry.MdiForm.DockPanel1)
                End If
                ' Hidden whenever a row was found, even if its type matches neither branch.
                GroupBox3.Visible = False
            End If
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(471459) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the form, closes WhetherMandatoryForm when it exists and is not yet disposed, then
    ''' calls ClearWord. An exception in any step is swallowed, so it does not leave this handler.
    ''' </summary>
    Private Sub OnFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Dispose(True)
            If FormRegistry.WhetherMandatoryForm IsNot Nothing Then
                If (Not FormRegistry.WhetherMandatoryForm.IsDisposed()) Then
                    FormRegistry.WhetherMandatoryForm.Close()
                End If
            End If
            ClearWord()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' The order matters. LoadDataSets must precede every read of ExportData, and LocateNode comes
    ''' after the tree rebuild because it does nothing while the tree has no nodes. REO and Wp also
    ''' show Label3 and Panel1 and build a table from _sheetCache. A failure at any step shows an
    ''' error and skips the steps after it.
    ''' </summary>
    Private Sub OnFormLoad2(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            SetYearCol()
            LoadDataSets()
            Dim docurlname As String = LoadLastResult()
            If AppSettings.ReportKind = "REO" Or AppSettings.ReportKind = "Wp" Then
                RebuildTaxonomyTreeAndLocate()
                Label3.Visible = True
                Panel1.Visible = True
                Dim mDT As DataTable = BuildTableFromHashtable(_sheetCache)
            Else
                RebuildTaxonomyTree()
            End If
            LocateNode()
            Dim focused As Boolean = tgv_Taxonomy.Focus()
            LinkFontSetter.SetFont(ActiveControlReader.GetControl(FormLocator.GetForm(FormInstanceProvider.GetInstance())), New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(376864)))
            ' Subtracts 1 from the formatted Current value. For example, if NumberConverter.Format
            ' yields 3, the caption reads 否(2) followed by the text of Current.
            Dim remaining As Double = NumberConverter.Format(AppSettings.Current) - 1
            Btn_Whether.Text = "否(" & remaining & ")" & AppSettings.Current
            Btn_Whether.Visible = True
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(471545) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when _autoExpandEnabled is set. Every bookmark except one reserved name gets a key
    ''' of _currentRowIndex, a colon and its normalized name; those whose key equals the node's
    ''' normalized first cell are removed. For example, row index 2 and bookmark Tag give "2:Tag".
    ''' </summary>
    Private Sub RemoveBookmarks(node As AdvancedDataGridView.TreeGridNode)
        If _autoExpandEnabled Then
            Try
                Dim lstChange As ArrayList = New ArrayList()
                For iRow As Integer = 0 To _richDocument.Bookmarks.Count - 1 Step 1
                    If _richDocument.Bookmarks(iRow).Name <> ManifestDataHolder.GetString2(386376) Then
                        Dim rng As String = CStr(_currentRowIndex) & ":" & TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(_richDocument.Bookmarks(iRow).Name)))
                        Dim nodeCells As Object = NodeAccessor.GetCells(node)
                        If rng = TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(nodeCells(0)))) Then
                            Dim changeCount As Integer = lstChange.Add(_richDocument.Bookmarks(iRow))
                        End If
                    End If
                Next
                ' Removal happens in a second pass because deleting during the indexed loop would
                ' shift later bookmarks down and skip some of them.
                For Each rngdict As Object In lstChange
                    _richDocument.Bookmarks.Remove(CType(rngdict, DevExpress.XtraRichEdit.API.Native.Bookmark))
                Next
            Catch ex As Exception
                Dim md As DialogResult = MessageBox.Show("删除选定的段落失败")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the text before the first colon, so "abc:Revenue" gives "abc". With no colon the
    ''' result is an empty string, and a leading colon also gives an empty string.
    ''' </summary>
    Private Function ExtractValue(ByVal elemName As String) As String
        If elemName.Contains(":") Then
            Return elemName.Substring(0, elemName.IndexOf(":"))
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The OleDbCommand only carries the SQL text; the query runs through executeScalarNew. A
    ''' Nothing result or any exception yields an empty string. Because ApplicationID is an Integer,
    ''' only digits are appended to the query.
    ''' </summary>
    Private Function GetScalarValue(ApplicationID As Integer) As String
        Dim Indas As String = ""
        Try
            Dim cmd As OleDbCommand = New OleDbCommand
            cmd.CommandText = "select Value from Ent_Application_Fin_Data where ApplicationID=" & CStr(ApplicationID)
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetValue(), EnumLookup.GetInt(376916))
            Dim UID As Object = _remoteServer.executeScalarNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus)
            If UID IsNot Nothing Then
                Indas = CStr(UID)
            Else
                Indas = ""
            End If
        Catch ex As Exception
        End Try
        Return Indas
    End Function


    ''' <summary>
    ''' Shows the save button and the editor, clears the editor, then loads HTML from the clicked
    ''' row's node. Column 8 loads cell 1, column 4 or any other non-zero column loads cell 2, and
    ''' column 0 leaves the editor empty. The row comes from e.RowIndex, but the column comes from
    ''' CurrentCell.
    ''' </summary>
    Private Sub UpdateEditorForCell(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            btn_SaveData.Visible = True
            HtmlEditor1.Parent.Visible = True
            HtmlEditor1.Visible = True
            HtmlEditor1.DocumentHTML = ""
            If tgv_Taxonomy.CurrentCell.ColumnIndex = 8 Then
                HtmlEditor1.DocumentHTML = SessionState.Clean(tgv_Taxonomy.GetNodeForRow(e.RowIndex).Cells(1).Value)
            ElseIf tgv_Taxonomy.CurrentCell.ColumnIndex = 4 Then
                HtmlEditor1.DocumentHTML = SessionState.Clean(tgv_Taxonomy.GetNodeForRow(e.RowIndex).Cells(2).Value)
            ElseIf tgv_Taxonomy.CurrentCell.ColumnIndex <> 0 Then
                HtmlEditor1.DocumentHTML = SessionState.Clean(tgv_Taxonomy.GetNodeForRow(e.RowIndex).Cells(2).Value)
            End If
            Dim bb As Boolean = tgv_Taxonomy.Focus()
        Catch ex As Exception
        End Try
    End Sub
End Class
