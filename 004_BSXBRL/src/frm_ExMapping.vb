' Builds a tree grid of taxonomy rows from consolidated data and lets the user link its cells to
' cells of an Excel workbook shown in the embedded viewer `exl`. On load, GetData fetches the
' datasets through `rm` and adds a copy of the tag table that Sendoption supplied. LoadTaxonomy
' then rebuilds the node table and the mapping table and walks the rows recursively through
' ChildNodeCreationConsol. Each node's values are cached in `hstDummySelection` under string keys.
' A double-click stores the clicked node's key and value, colours the active workbook cell and
' appends a formula-plus-key row to a dedicated mapping sheet; GridViewFillValue mirrors that
' sheet into `Dt_sheet1`. Export reads every mapping row back, splits its formula into sheet name
' and address, writes the cached value there and saves under a new name.
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Net.WebUtility
Imports WebControlCS
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_ExMapping

#Region "Variables"

    Dim conn_Consol As OleDbConnection
    Dim cmd_Consol As OleDbCommand
    Dim myadapter As OleDbDataAdapter
    ''' <summary>
    ''' Running row id shared by every level of the recursive node build. FillTextInDropdowns resets
    ''' it and each created node increments it, so ids follow the order nodes are visited, a parent
    ''' before its children.
    ''' </summary>
    Dim RowIndex As Integer = EnumLookup.GetInt(136176)
    Dim dt_Excel As DataTable
    Dim ConsolData As DataSet
    Dim _dtbl_Consol As DataTable
    Dim _dt_Consol As DataTable
    Dim _dtbl_Prevconsol As DataTable
    ''' <summary>
    ''' Set during the node build from a column of rows whose flag column matches a fixed value; the
    ''' last such row visited wins.
    ''' </summary>
    Dim xbrlcandids As String = ""
    Dim mdl_PrntDbldictnary As Hashtable
    ''' <summary>
    ''' Maps a key from each node's Tag to the `valuetocopy` text current when that node was built.
    ''' The first node with a given key keeps its entry.
    ''' </summary>
    Dim _Tagdictionary As Hashtable
    Dim AllChildNodearray As New ArrayList()
    Dim _ParentNode As New ArrayList()
    Dim _dt_prevconsol As DataTable
    Public mdl_Voucher As DataSet
    Public mdl_year As Decimal
    Dim _ColumnName As String = ""
    Dim _Taxoname As String = ""
    ''' <summary>
    ''' Maps a key from each node's Tag to the node's full index path in `tgv_Taxonomy`. Only the
    ''' first node seen for a key is recorded.
    ''' </summary>
    Dim _ColDictionary As Hashtable
    Dim conn_Prevconsol As OleDbConnection
    Dim cmd_Prevconsol As OleDbCommand
    Dim mynadap As OleDbDataAdapter
    Dim Adt_typ As String = ""
    Dim Adt_nme As String = ""
    Dim prnt_substr() As DataRow
    Dim _prntidsub As Boolean = EnumLookup.GetInt(136180) <> 0
    ''' <summary>
    ''' Remote server object. GetData initialises its connection before any dataset is requested
    ''' from it.
    ''' </summary>
    Dim rm As New RemoteClass.RemoteServer
    ''' <summary>
    ''' Tag table handed in by Sendoption. GetData renames it and adds a copy to ConsolData, so it
    ''' must be set before the form loads.
    ''' </summary>
    Dim dt_Taxtag As DataTable
    Public _ds_Consol As DataSet
    ''' <summary>
    ''' Carries the last non-empty value of one column across the whole recursive build. A later row
    ''' with an empty value in that column inherits it, even from an earlier branch of the tree.
    ''' </summary>
    Dim valuetocopy As String = ""
    ''' <summary>
    ''' Workbook and application taken from the viewer in Button1_Click. Every Excel routine below
    ''' reads them, so they stay Nothing until a file has been opened.
    ''' </summary>
    Dim acebook As Excel.Workbook
    Dim exlxbrl As Excel.Application
    ''' <summary>
    ''' Path the workbook was opened from. SaveWorkbook writes back to it after each new mapping.
    ''' </summary>
    Dim _Execlname As String
    ''' <summary>
    ''' In-memory copy of the mapping sheet: key text, formula, address and sheet row, in that
    ''' column order. GridViewFillValue rebuilds it from the sheet.
    ''' </summary>
    Dim Dt_sheet1 As DataTable
    ''' <summary>
    ''' Last mouse-down position over the tree. The cell-click handler opens the context menu at
    ''' this point.
    ''' </summary>
    Private hitTestRightClickPoint_X As Integer = EnumLookup.GetInt(136184)
    Private hitTestRightClickPoint_Y As Integer = EnumLookup.GetInt(136188)
    ''' <summary>
    ''' Keyed by strings built from a marker or prefix plus a Tag element; the value is the node
    ''' cell value cached at build time or at the last double-click. Export reads values from here
    ''' by the key stored on the mapping sheet.
    ''' </summary>
    Private hstDummySelection As New Hashtable()
#End Region

    Public Delegate Sub DoProcess()

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must run before the form's Load event, because GetData renames and copies `TagData` while
    ''' loading.
    ''' </summary>
    Public Sub Sendoption(ByVal TagData As DataTable, ByVal ds_Consol As DataSet)

        dt_Taxtag = TagData
        _ds_Consol = ds_Consol
    End Sub

#Region "DataLoad"

    ''' <summary>
    ''' Show the OpenFile dialog and load that File
    ''' </summary>
    ''' <param name="sender">Represents the control that is raising this event.</param>
    ''' <param name="e">Used to pass any additional parameters, or event-related information.</param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Errors from the dialog or from opening the file are ignored. GridViewFillValue still
        ' runs afterwards, so cancelling refreshes the mapping table from whatever workbook was
        ' already open.
        Try
            Dim fd As OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
            fd.Filter = ManifestDataHolder.GetString2(219130)
            Dim User As System.Windows.Forms.DialogResult = fd.ShowDialog
            ' The dialog result is not checked; an empty file name is what marks a cancelled
            ' dialog here.
            If fd.FileName <> "" Then
                _Execlname = fd.FileName
                exl.Open(fd.FileName)
                ' The Excel Application object is kept so later code can reach the active cell of
                ' the open workbook.
                exlxbrl = CType(exl.ActiveDocument, Excel.Workbook).Application
                acebook = CType(exl.ActiveDocument, Excel.Workbook)
            End If

        Catch ex As Exception
        End Try
        GridViewFillValue()

    End Sub

    ''' <summary>
    ''' Loads the consolidated data and the tag table
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetData()
        ' The connection must be initialised before either dataset is fetched; both fetches below
        ' use the same connection settings.
        rm.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString + AppSettings.SourcePath, AppPaths2.GetPath(), EnumLookup.GetInt(134508))

        ConsolData = rm.GetConsolData(AppSettings.Connection, AppSettings.ConnectionStatus)
        ' The table is renamed so lookups by that name in ConsolData find it. A copy is added
        ' because a DataTable can belong to only one DataSet, and the original may already belong
        ' to the caller's set.
        dt_Taxtag.TableName = ManifestDataHolder.GetString2(12130)
        ConsolData.Tables.Add(dt_Taxtag.Copy())
        ' Marks the added rows as unchanged, so the dataset starts with no pending changes.
        ConsolData.AcceptChanges()
        mdl_Voucher = rm.GetVoucherDataset(AppSettings.Connection, AppSettings.ConnectionStatus)

    End Sub
#End Region

    ''' <summary>
    ''' GetData must come before LoadTaxonomy because the tree is built from ConsolData. Any
    ''' exception in either is swallowed, leaving whatever part of the tree was built.
    ''' </summary>
    Private Sub Mapping_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GetData()
            LoadTaxonomy()
        Catch ex As Exception
        End Try
    End Sub

#Region "DataTables Structures Creation"
    ''' <summary>
    ''' Create the columns of the node table and the mapping table
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillTextInDropdowns()
        ' Resets the row counter and recreates both tables. The column order must match the value
        ' arrays in the Rows.Add calls: 13 values in ChildNodeCreationConsol and 4 in
        ' GridViewFillValue.
        RowIndex = EnumLookup.GetInt(134512)

        dt_Excel = New DataTable
        Dim Raval1 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(26016), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim Raval2 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(219181), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim Raval3 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(128536), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim Raval4 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(219188), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim Raval5 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(135666), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim Raval6 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(219197), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim Raval7 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(28060), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim Raval8 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(21113), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim Raval9 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(81708), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim Raval10 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(81691), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim Raval11 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(36402), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim Raval12 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(21383), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim Raval13 As DataColumn = dt_Excel.Columns.Add(ManifestDataHolder.GetString2(27604), Type.GetType(ManifestDataHolder.GetString2(12530)))
        dt_Excel.AcceptChanges()

        ' Second table mirroring the mapping sheet. Its four columns receive key text, formula,
        ' cell address and sheet row number, in that order.
        Me.Dt_sheet1 = New DataTable
        Dim clm_id_sheet1 As DataColumn = Me.Dt_sheet1.Columns.Add(ManifestDataHolder.GetString2(135666), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_formula_sheet1 As DataColumn = Me.Dt_sheet1.Columns.Add(ManifestDataHolder.GetString2(219232), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_cellIndex_sheet1 As DataColumn = Me.Dt_sheet1.Columns.Add(ManifestDataHolder.GetString2(88036), Type.GetType(ManifestDataHolder.GetString2(12530)))
        Dim clm_rowIndex_sheet1 As DataColumn = Me.Dt_sheet1.Columns.Add(ManifestDataHolder.GetString2(219247), Type.GetType(ManifestDataHolder.GetString2(76066)))

    End Sub

#End Region

#Region "Nodes Creation"
    ''' <summary>
    ''' Fills the taxonomy tree
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadTaxonomy()

        ' The tables are rebuilt first, because the node build appends a row to `dt_Excel` for
        ' every node.
        FillTextInDropdowns()

        ' Clearing the tree and recreating the three hashtables keeps a reload from carrying
        ' entries over. Duplicate `Add` calls on `hstDummySelection` would otherwise fail and keep
        ' stale values.
        tgv_Taxonomy.Nodes.Clear()
        _ColDictionary = New Hashtable()
        _Tagdictionary = New Hashtable()
        hstDummySelection = New Hashtable()
        SessionState.ToStr(ManifestDataHolder.GetString2(82547), EnumLookup.GetInt(134516), EnumLookup.GetInt(134520))
        Dim _drw() As DataRow
        ' Each row returned by this fixed filter on the label table becomes a top-level node, and
        ' its subtree is built below it.
        _drw = ConsolData.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(26001))
        For Each rowlbl As DataRow In _drw
            Try
                Dim xbrlNodes As TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                Dim mdl_childnode As TreeGridNode = tgv_Taxonomy.Nodes(EnumLookup.GetInt(134528))
                Dim childnode As TreeNode = New TreeNode()

                ' Tag is an ArrayList filled by methods called by name. Later code reads Tag
                ' elements by position, so the order of these calls fixes the layout every reader
                ' depends on.
                mdl_childnode.Tag = New ArrayList()
                CallByName(mdl_childnode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, rowlbl(ManifestDataHolder.GetString2(26016)))
                mdl_childnode.DefaultCellStyle.ForeColor = NodeStyleColorProvider.CreateDefault()

                Try
                    ' Failure to set the caption is ignored so the node still gets its children.
                    mdl_childnode.Cells(EnumLookup.GetInt(134564)).Value = rowlbl(ManifestDataHolder.GetString2(21130))
                Catch ex As Exception
                End Try
                mdl_childnode.ImageIndex = EnumLookup.GetInt(134568)

                ' The combo's current text selects which taxonomy table name and parent index the
                ' first level is built with. On the first load this is the text the combo starts
                ' with.
                If WebCombo1.Text = ManifestDataHolder.GetString2(218516) Then
                    ChildNodeCreationConsol(rowlbl, mdl_childnode, ConsolData.Tables(ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(219258), EnumLookup.GetInt(134576))
                ElseIf WebCombo1.Text = ManifestDataHolder.GetString2(218543) Then
                    ChildNodeCreationConsol(rowlbl, mdl_childnode, ConsolData.Tables(ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(219287), EnumLookup.GetInt(134584))
                Else
                    ChildNodeCreationConsol(rowlbl, mdl_childnode, ConsolData.Tables(ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(219316), EnumLookup.GetInt(134588))
                End If

            Catch ex As Exception
            End Try
        Next

        ' Reached even when individual rows failed, since each row's errors are caught inside the
        ' loop.
        SessionState.ToStr(ManifestDataHolder.GetString2(219363), EnumLookup.GetInt(134596), EnumLookup.GetInt(134600))

        Dim bl As Boolean = tgv_Taxonomy.Nodes(EnumLookup.GetInt(134604)).Expand()
        SessionState.InputBox_Hide()

        ' Setting the index last lets the visibility filter in WebCombo1_SelectedIndexChanged run
        ' over the finished tree whenever the control raises that event.
        WebCombo1.SelectedIndex = EnumLookup.GetInt(134608)
    End Sub

    ''' <summary>
    ''' Shows the individual name of the node's label
    ''' </summary>
    ''' <param name="mdl_childnode"></param>
    ''' <remarks></remarks>
    Private Sub ChildNodeCreationConsol(ByRef mdl_childnode As TreeGridNode)

        ' Looks up the row whose key equals a Tag element and shows one of its cleaned fields in a
        ' fixed cell, or an empty string when nothing matches. The caller runs this only after the
        ' node's Tag list is complete, so the element read here exists.
        Dim drwparent() As DataRow = ConsolData.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(219394) & SessionState.ToStr(mdl_childnode.Tag(EnumLookup.GetInt(134620))) & ManifestDataHolder.GetString2(12688))
        If drwparent.Length > EnumLookup.GetInt(134624) Then
            mdl_childnode.Cells(EnumLookup.GetInt(134628)).Value = SessionState.Clean(drwparent(EnumLookup.GetInt(134632))(ManifestDataHolder.GetString2(219421)))
        Else
            mdl_childnode.Cells(EnumLookup.GetInt(134636)).Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Convert the text as per round selection
    ''' </summary>
    ''' <param name="value">Value to convert.</param>
    ''' <param name="roundType">Selected rounding.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertValue(ByVal value As String, ByVal roundType As Integer) As String
        ' Two modes chosen by `roundType`. At 0 the value is used as is; otherwise it is first
        ' multiplied by a constant and turned back into text. In both modes, text containing the
        ' marker is split there: the characters before it form the whole part, and the tail from
        ' the marker on is compared with a threshold. That comparison decides whether a constant
        ' is added to or subtracted from the whole part; the first comparison, on the full value,
        ' picks which. The scaled mode divides the result back by a constant and formats it with
        ' its own format string.
        Dim result As String
        Dim num As Double
        If roundType = 0 Then
            If value.Contains(ManifestDataHolder.GetString2(3022)) Then
                If NumberConverter.Format(value) >= EnumLookup.GetConstant(134640) Then
                    If NumberConverter.Format(value.Substring(value.IndexOf(ManifestDataHolder.GetString2(3022)))) >= EnumLookup.GetConstant(134648) Then
                        ' The Substring length equals the marker's index, so only the characters
                        ' before the marker are taken.
                        num = NumberConverter.Format(value.Substring(EnumLookup.GetInt(134656), value.IndexOf(ManifestDataHolder.GetString2(3022)))) + EnumLookup.GetConstant(134660)
                        result = num.ToString(ManifestDataHolder.GetString2(219442))
                    Else
                        num = NumberConverter.Format(value.Substring(EnumLookup.GetInt(134668), value.IndexOf(ManifestDataHolder.GetString2(3022))))
                        result = num.ToString(ManifestDataHolder.GetString2(219442))
                    End If
                ElseIf NumberConverter.Format(value.Substring(value.IndexOf(ManifestDataHolder.GetString2(3022)))) >= EnumLookup.GetConstant(134672) Then
                    num = NumberConverter.Format(value.Substring(EnumLookup.GetInt(134680), value.IndexOf(ManifestDataHolder.GetString2(3022)))) - EnumLookup.GetConstant(134684)
                    result = num.ToString(ManifestDataHolder.GetString2(219442))
                Else
                    num = NumberConverter.Format(value.Substring(EnumLookup.GetInt(134692), value.IndexOf(ManifestDataHolder.GetString2(3022))))
                    result = num.ToString(ManifestDataHolder.GetString2(219442))
                End If
            Else
                ' Without the marker there is nothing to split, so the value is only parsed and
                ' formatted.
                num = NumberConverter.Format(value)
                result = num.ToString(ManifestDataHolder.GetString2(219442))
            End If
        Else
            ' Scaling before the split lets the same whole/tail logic work on the scaled digits.
            ' Each result below is divided back down.
            value = CStr(NumberConverter.Format(value) * EnumLookup.GetConstant(134696))
            If value.Contains(ManifestDataHolder.GetString2(3022)) Then
                If NumberConverter.Format(value) >= EnumLookup.GetConstant(134704) Then
                    If NumberConverter.Format(value.Substring(value.IndexOf(ManifestDataHolder.GetString2(3022)))) >= EnumLookup.GetConstant(134712) Then
                        num = (NumberConverter.Format(value.Substring(EnumLookup.GetInt(134720), value.IndexOf(ManifestDataHolder.GetString2(3022)))) + EnumLookup.GetConstant(134724)) / EnumLookup.GetConstant(134732)
                        result = num.ToString(ManifestDataHolder.GetString2(219481))
                    Else
                        num = NumberConverter.Format(value.Substring(EnumLookup.GetInt(134740), value.IndexOf(ManifestDataHolder.GetString2(3022)))) / EnumLookup.GetConstant(134744)
                        result = num.ToString(ManifestDataHolder.GetString2(219481))
                    End If
                ElseIf NumberConverter.Format(value.Substring(value.IndexOf(ManifestDataHolder.GetString2(3022)))) >= EnumLookup.GetConstant(134752) Then
                    num = (NumberConverter.Format(value.Substring(EnumLookup.GetInt(134760), value.IndexOf(ManifestDataHolder.GetString2(3022)))) - EnumLookup.GetConstant(134764)) / EnumLookup.GetConstant(134772)
                    result = num.ToString(ManifestDataHolder.GetString2(219481))
                Else
                    num = NumberConverter.Format(value.Substring(EnumLookup.GetInt(134780), value.IndexOf(ManifestDataHolder.GetString2(3022)))) / EnumLookup.GetConstant(134784)
                    result = num.ToString(ManifestDataHolder.GetString2(219481))
                End If
            Else
                num = NumberConverter.Format(value) / EnumLookup.GetConstant(134792)
                Dim roundedValue As String = num.ToString(ManifestDataHolder.GetString2(219481))
                num = NumberConverter.Format(value) / EnumLookup.GetConstant(134800)
                result = num.ToString(ManifestDataHolder.GetString2(219481))
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Uses the rounding dropdown's index at the moment of the call. Values are converted while
    ''' nodes are built, so they reflect the dropdown as it was then.
    ''' </summary>
    Private Function ConvertValue(ByVal value As String) As String
        Return ConvertValue(value, cmb_Roundingoff.SelectedIndex)
    End Function

    ''' <summary>
    ''' To create the child nodes of a node and fill their values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChildNodeCreationConsol(ByVal e As DataRow, _
 ByVal mdl_childnode As TreeGridNode, ByVal _dt_Consol As DataTable, _
  Optional ByVal TaxoTable As String = "", Optional ByVal ParentRowIndex As Integer = 0)
        ' Recursive builder for one level of children. The first call passes a table name, so the
        ' filter combines that name with the parent id; recursive calls pass an empty name and
        ' filter on the parent id alone. Matching rows are sorted by a fixed expression, so
        ' children appear in that order.
        Try
            Dim DrwSigPrim() As DataRow
            If TaxoTable = "" Then
                DrwSigPrim = _dt_Consol.Select(StringConverter.ToText(ManifestDataHolder.GetString2(26021) + e(ManifestDataHolder.GetString2(26016))), ManifestDataHolder.GetString2(128608))
            Else
                DrwSigPrim = _dt_Consol.Select(StringConverter.ToText((ManifestDataHolder.GetString2(219526) & TaxoTable & ManifestDataHolder.GetString2(219551)) + e(ManifestDataHolder.GetString2(26016))), ManifestDataHolder.GetString2(128608))
            End If
            For Each rowlbl As DataRow In DrwSigPrim
                Try
                    ' Only non-empty values replace `valuetocopy`; empty ones keep the previous
                    ' text, which then goes into `_Tagdictionary` for this node.
                    If StringConverter2.AsString(SessionState.Clean(rowlbl(ManifestDataHolder.GetString2(157765)))) <> "" Then
                        valuetocopy = StringConverter.ToText(rowlbl(ManifestDataHolder.GetString2(157765)))
                    End If

                    Dim xbrlNodes As TreeGridNode = mdl_childnode.Nodes.Add("")
                    Dim mdl_childnodes As TreeGridNode = mdl_childnode.Nodes(mdl_childnode.Nodes.Count - EnumLookup.GetInt(134820))
                    Dim ClmValueCaption As String = StringConverter.ToText(rowlbl(ManifestDataHolder.GetString2(21130)))
                    ' For rows whose flag column matches, the caption is cut to the text after a
                    ' marker. If the marker is missing, IndexOf returns -1 and the cut starts at
                    ' the fixed offset minus one.
                    If TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(rowlbl(ManifestDataHolder.GetString2(219576))))) = ManifestDataHolder.GetString2(19952) Then
                        xbrlcandids = StringConverter.ToText(rowlbl(ManifestDataHolder.GetString2(27604)))
                        ClmValueCaption = StringConverter2.AsString(ClmValueCaption.Substring(ClmValueCaption.IndexOf(ManifestDataHolder.GetString2(26361)) + EnumLookup.GetInt(134828)))
                    End If
                    mdl_childnodes.Cells(EnumLookup.GetInt(134832)).Value = ClmValueCaption

                    ' First Tag element is the row's id. The eight added below come from one of
                    ' two branches.
                    mdl_childnodes.Tag = New ArrayList()
                    Dim str_sno As String
                    CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, rowlbl(ManifestDataHolder.GetString2(26016)))
                    str_sno = StringConverter.ToText(rowlbl(ManifestDataHolder.GetString2(21113)))
                    Dim blnContains As Boolean = TextNormalizer.Normalize(ClmValueCaption).Contains(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(219589)))
                    Try
                        mdl_childnodes.Cells(EnumLookup.GetInt(134868)).Value = ClmValueCaption
                        mdl_childnodes.Cells(EnumLookup.GetInt(134872)).Value = TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(rowlbl(ManifestDataHolder.GetString2(27604)))))
                        ' When the value table has a row for this serial number, its amounts go
                        ' into the Tag; otherwise fixed defaults do. Both branches call the same
                        ' method names in the same order, so every node's Tag has the same layout
                        ' either way.
                        If ConsolData.Tables(ManifestDataHolder.GetString2(218055)).Select(ManifestDataHolder.GetString2(218078) & SessionState.ToStr(str_sno) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(134876) Then
                            Dim drwValue As DataRow = ConsolData.Tables(ManifestDataHolder.GetString2(218055)).Select(ManifestDataHolder.GetString2(218078) & SessionState.ToStr(str_sno) & ManifestDataHolder.GetString2(12688))(EnumLookup.GetInt(134880))
                            ' Two recognised values of the type column are replaced with fixed
                            ' strings; any other value is stored as is.
                            If TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(rowlbl(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218199) Then
                                CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218210))
                            ElseIf TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(rowlbl(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218215) Then
                                CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218228))
                            Else
                                CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, rowlbl(ManifestDataHolder.GetString2(218176)))
                            End If
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, NumberConverter.Format(SessionState.Clean(drwValue(ManifestDataHolder.GetString2(19812)))))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, NumberConverter.Format(SessionState.Clean(drwValue(ManifestDataHolder.GetString2(21098)))))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, str_sno)
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, rowlbl(ManifestDataHolder.GetString2(128439)))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, rowlbl(ManifestDataHolder.GetString2(219702)))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, rowlbl(ManifestDataHolder.GetString2(218176)))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, NumberConverter.Format(SessionState.Clean(drwValue(ManifestDataHolder.GetString2(148082)))))
                        Else
                            If TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(rowlbl(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218199) Then
                                CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218210))
                            ElseIf TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(rowlbl(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218215) Then
                                CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218228))
                            Else
                                CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, rowlbl(ManifestDataHolder.GetString2(218176)))
                            End If
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, EnumLookup.GetInt(135188))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, EnumLookup.GetInt(135204))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, str_sno)
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, rowlbl(ManifestDataHolder.GetString2(128439)))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, rowlbl(ManifestDataHolder.GetString2(219702)))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, rowlbl(ManifestDataHolder.GetString2(218176)))
                            CallByName(mdl_childnodes.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, EnumLookup.GetInt(135348))
                        End If
                        ' Runs only now, because the lookup reads a Tag element added in the
                        ' branches above.
                        ChildNodeCreationConsol(mdl_childnodes)
                        ' Checking for Nothing before Add keeps the first node for each key. Add
                        ' would throw on a duplicate key and skip the rest of this block.
                        If _ColDictionary(KeyConverter.ToKey(mdl_childnodes.Tag(EnumLookup.GetInt(135364)))) Is Nothing Then
                            _ColDictionary.Add(KeyConverter.ToKey(mdl_childnodes.Tag(EnumLookup.GetInt(135376))), tgv_Taxonomy.FullIndexPath(mdl_childnodes))
                        End If
                        If _Tagdictionary(KeyConverter.ToKey(mdl_childnodes.Tag(EnumLookup.GetInt(135388)))) Is Nothing Then
                            _Tagdictionary.Add(KeyConverter.ToKey(mdl_childnodes.Tag(EnumLookup.GetInt(135400))), valuetocopy)
                        End If
                    Catch ex As Exception
                    End Try

                    Try
                        ' Both cells are emptied first, so a node whose lookups find nothing shows
                        ' blanks rather than stale text.
                        mdl_childnodes.Cells(EnumLookup.GetInt(135404)).Value = ""
                        mdl_childnodes.Cells(EnumLookup.GetInt(135408)).Value = ""
                        Dim drCurrent As DataRow
                        Dim drPrevious As DataRow
                        ' Text lookups run only when the column's containment of each of the three
                        ' markers matches its configured flag. Such nodes get the default colour;
                        ' all others get the alternate colour.
                        If TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(rowlbl(ManifestDataHolder.GetString2(79519))))).Contains(ManifestDataHolder.GetString2(129509)) = (EnumLookup.GetInt(135412) <> 0) _
                            And TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(rowlbl(ManifestDataHolder.GetString2(79519))))).Contains(ManifestDataHolder.GetString2(158472)) = (EnumLookup.GetInt(135416) <> 0) _
                            And TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(rowlbl(ManifestDataHolder.GetString2(79519))))).Contains(ManifestDataHolder.GetString2(158501)) = (EnumLookup.GetInt(135420) <> 0) Then
                            Try
                                mdl_childnodes.Cells(EnumLookup.GetInt(135424)).Value = ""
                                ' The first lookup is filtered with `AppSettings.Original` and the
                                ' second with `AppSettings.Current`. Both strip HTML tags from the
                                ' found text before showing it.
                                If ConsolData.Tables(ManifestDataHolder.GetString2(19827)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(mdl_childnodes.Tag(EnumLookup.GetInt(135436))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original).Length > EnumLookup.GetInt(135440) Then
                                    drCurrent = ConsolData.Tables(ManifestDataHolder.GetString2(19827)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(mdl_childnodes.Tag(EnumLookup.GetInt(135452))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)(EnumLookup.GetInt(135456))
                                    mdl_childnodes.Cells(EnumLookup.GetInt(135460)).Value = StringConverter2.AsString(WebControlCS.UtilHelper.StripTags(StringConverter2.AsString(SessionState.Clean(drCurrent(ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                mdl_childnodes.Cells(EnumLookup.GetInt(135464)).Value = ""
                                If ConsolData.Tables(ManifestDataHolder.GetString2(19827)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(mdl_childnodes.Tag(EnumLookup.GetInt(135476))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current).Length > EnumLookup.GetInt(135480) Then
                                    drPrevious = ConsolData.Tables(ManifestDataHolder.GetString2(19827)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(mdl_childnodes.Tag(EnumLookup.GetInt(135492))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)(EnumLookup.GetInt(135496))
                                    mdl_childnodes.Cells(EnumLookup.GetInt(135500)).Value = StringConverter2.AsString(WebControlCS.UtilHelper.StripTags(StringConverter2.AsString(SessionState.Clean(drPrevious(ManifestDataHolder.GetString2(19943))))))
                                End If
                            Catch ex As Exception
                            End Try
                            mdl_childnodes.DefaultCellStyle.ForeColor = NodeStyleColorProvider.CreateDefault()
                        Else
                            mdl_childnodes.DefaultCellStyle.ForeColor = ForeColorProvider.GetColor()
                        End If

                        ' Adds the amount of every matching tag row to what the cell already
                        ' holds. Several rows for one key therefore sum into one figure.
                        Dim drwCur() As DataRow = ConsolData.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(mdl_childnodes.Tag(EnumLookup.GetInt(135512))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)
                        Dim drwRow As DataRow
                        For Each drwRow In drwCur
                            mdl_childnodes.Cells(EnumLookup.GetInt(135520)).Value = DoubleConverter.ToDouble(mdl_childnodes.Cells(EnumLookup.GetInt(135524)).Value) + DoubleConverter.ToDouble(drwRow(ManifestDataHolder.GetString2(21383)))
                        Next
                        ' A second filter with a different operator decides whether the summed
                        ' figure is replaced by its ConvertValue text. Otherwise the raw sum
                        ' stays.
                        If ConsolData.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(mdl_childnodes.Tag(EnumLookup.GetInt(135540))) & ManifestDataHolder.GetString2(219721) & AppSettings.Original).Length > EnumLookup.GetInt(135544) Then
                            mdl_childnodes.Cells(EnumLookup.GetInt(135548)).Value = ConvertValue(StringConverter.ToText(mdl_childnodes.Cells(EnumLookup.GetInt(135552)).Value))
                        End If

                        ' Same summing and conversion as above, for rows under
                        ' `AppSettings.Current`.
                        Dim drwPrev() As DataRow = ConsolData.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(mdl_childnodes.Tag(EnumLookup.GetInt(135564))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)
                        For Each drwPrevRow As DataRow In drwPrev
                            mdl_childnodes.Cells(EnumLookup.GetInt(135572)).Value = DoubleConverter.ToDouble(mdl_childnodes.Cells(EnumLookup.GetInt(135576)).Value) + DoubleConverter.ToDouble(drwPrevRow(ManifestDataHolder.GetString2(21383)))
                        Next
                        If ConsolData.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(mdl_childnodes.Tag(EnumLookup.GetInt(135592))) & ManifestDataHolder.GetString2(219721) & AppSettings.Current).Length > EnumLookup.GetInt(135596) Then
                            mdl_childnodes.Cells(EnumLookup.GetInt(135600)).Value = ConvertValue(StringConverter.ToText(mdl_childnodes.Cells(EnumLookup.GetInt(135604)).Value))
                        End If
                    Catch ex As Exception
                    End Try

                    ' Incremented before use, so this node's id is new. The same value is then
                    ' written to `dt_Excel` and passed to the recursive call as the children's
                    ' parent index.
                    RowIndex = RowIndex + EnumLookup.GetInt(135608)
                    Try
                        ' Three keys per node, one per mappable column: the Tag element wrapped in
                        ' a marker on both sides, and two prefixed forms. The double-click, remove
                        ' and export code build keys the same way. A duplicate key makes Add
                        ' throw, so the first node with that key keeps the value.
                        hstDummySelection.Add(ManifestDataHolder.GetString2(12799) & mdl_childnodes.Tag(EnumLookup.GetInt(135620)) & ManifestDataHolder.GetString2(12799), mdl_childnodes.Cells(EnumLookup.GetInt(135624)).Value)
                    Catch ex As Exception
                    End Try
                    Try
                        hstDummySelection.Add(ManifestDataHolder.GetString2(219780) & mdl_childnodes.Tag(EnumLookup.GetInt(135636)), mdl_childnodes.Cells(EnumLookup.GetInt(135640)).Value)
                    Catch ex As Exception
                    End Try
                    Try
                        hstDummySelection.Add(ManifestDataHolder.GetString2(219797) & mdl_childnodes.Tag(EnumLookup.GetInt(135652)), mdl_childnodes.Cells(EnumLookup.GetInt(135656)).Value)
                    Catch ex As Exception
                    End Try

                    ' Row layout matches the 13 columns made in FillTextInDropdowns. The sixth
                    ' value is taken from the parent node, not the child.
                    dt_Excel.Rows.Add(New Object() {RowIndex, _
                        DoubleConverter.ToDouble(rowlbl(ManifestDataHolder.GetString2(26016))), _
                        ParentRowIndex, _
                        DoubleConverter.ToDouble(rowlbl(ManifestDataHolder.GetString2(128536))), _
                        rowlbl(ManifestDataHolder.GetString2(21130)), _
                        mdl_childnode.Cells(EnumLookup.GetInt(135688)).Value, _
                        rowlbl(ManifestDataHolder.GetString2(28060)), _
                        mdl_childnodes.Tag(EnumLookup.GetInt(135708)), _
                        rowlbl(ManifestDataHolder.GetString2(81708)), _
                        rowlbl(ManifestDataHolder.GetString2(81691)), _
                        rowlbl(ManifestDataHolder.GetString2(81672)), _
                        NumberConverter.Format(SessionState.Clean(mdl_childnodes.Cells(EnumLookup.GetInt(135728)).Value)), _
                        rowlbl(ManifestDataHolder.GetString2(27604))})

                    ' Recurses with an empty table name and this node's id as the parent index.
                    ' Depth is bounded only by the data.
                    ChildNodeCreationConsol(rowlbl, mdl_childnodes, _dt_Consol, "", RowIndex)
                    ' Nodes that received children get the default colour, overriding the colour
                    ' chosen above from the marker test.
                    If mdl_childnodes.HasChildren Then
                        mdl_childnodes.DefaultCellStyle.ForeColor = NodeStyleColorProvider.CreateDefault()
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Saves over the file opened in Button1_Click; errors are ignored.
    ''' </summary>
    Private Sub SaveWorkbook()
        Try
            exl.Save(_Execlname, EnumLookup.GetInt(135740) <> 0, Nothing, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restrictedit
    ''' </summary>
    ''' <param name="e">Label id.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function restrictedit(ByVal e As Integer) As Boolean
        ' Reads the first label row for the id. The id must match at least one row, since element
        ' 0 of the Select result is read directly. The result is one of two configured flags,
        ' depending on whether the normalised value contains a marker.
        If TextNormalizer.Normalize(SessionState.Clean(ConsolData.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(28053) + e.ToString())(EnumLookup.GetInt(135744))(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219814)) Then
            Return EnumLookup.GetInt(135748) <> 0

        Else
            Return EnumLookup.GetInt(135752) <> 0

        End If

    End Function

    ''' <summary>
    ''' Restrictedit1
    ''' </summary>
    ''' <param name="e">Label id.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function restrictedit1(ByVal e As Integer) As Boolean
        ' Same lookup as restrictedit, testing for a different marker.
        If TextNormalizer.Normalize(SessionState.Clean(ConsolData.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(28053) + e.ToString())(EnumLookup.GetInt(135756))(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219817)) Then
            Return EnumLookup.GetInt(135760) <> 0

        Else
            Return EnumLookup.GetInt(135764) <> 0

        End If

    End Function

    ''' <summary>
    ''' WebCombo1_SelectedIndexChanged
    ''' </summary>
    ''' <param name="sender">Represents the control that is raising this event.</param>
    ''' <param name="e">Used to pass any additional parameters, or event-related information.</param>
    ''' <remarks></remarks>
    Private Sub WebCombo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebCombo1.SelectedIndexChanged
        ' Changes visibility only of the direct children of the first root node; deeper nodes keep
        ' their own state. The first two cases compare with configured indexes and are tested
        ' before the literal 0, so they take precedence if one of them equals 0.
        Dim node As TreeGridNode
        If WebCombo1.SelectedIndex = EnumLookup.GetInt(135768) Then
            For Each nodeAll As TreeGridNode In tgv_Taxonomy.Nodes(EnumLookup.GetInt(135772)).Nodes
                nodeAll.Visible = EnumLookup.GetInt(135776) <> 0
            Next
        ElseIf WebCombo1.SelectedIndex = EnumLookup.GetInt(135780) Then
            For Each node In tgv_Taxonomy.Nodes(EnumLookup.GetInt(135784)).Nodes
                If restrictedit(CInt(DoubleConverter.ToDouble(node.Tag(EnumLookup.GetInt(135796))))) = True Then
                    node.Visible = EnumLookup.GetInt(135800) <> 0
                Else
                    ' Nodes that are hidden are collapsed first, so their subtrees are closed when
                    ' they are shown again.
                    Dim bl As Boolean = node.Collapse()
                    node.Visible = EnumLookup.GetInt(135804) <> 0
                End If
            Next
        ElseIf WebCombo1.SelectedIndex = 0 Then
            For Each nodeRestrict As TreeGridNode In tgv_Taxonomy.Nodes(EnumLookup.GetInt(135808)).Nodes
                If restrictedit1(CInt(DoubleConverter.ToDouble(nodeRestrict.Tag(EnumLookup.GetInt(135820))))) = True Then
                    nodeRestrict.Visible = EnumLookup.GetInt(135824) <> 0
                Else
                    Dim bl As Boolean = nodeRestrict.Collapse()
                    nodeRestrict.Visible = EnumLookup.GetInt(135828) <> 0
                End If
            Next
        End If
    End Sub

#End Region

#Region "COpy Formula To Excel"

    ''' <summary>
    ''' Returns the index of the mapping sheet, matched by its name and visibility; if none exists,
    ''' adds one and sets its visibility and name. Any Excel error, including no workbook being
    ''' open, returns the fallback value that callers test against. If a sheet with that name exists
    ''' with other visibility, the rename fails and the fallback is returned.
    ''' </summary>
    Private Function ExcelSheetInsertionIndex() As Integer
        Try
            Dim acesheet As Excel.Worksheet
            For Each acesheet In acebook.Sheets
                If (acesheet.Name = ManifestDataHolder.GetString2(219820) And acesheet.Visible = EnumLookup.GetInt(135840)) Then
                    Return acesheet.Index
                End If
            Next
            Dim objsheet As Excel.Worksheet = CType(acebook.Sheets.Add(), Excel.Worksheet)
            objsheet.Visible = CType(EnumLookup.GetInt(135844), Excel.XlSheetVisibility)
            objsheet.Name = ManifestDataHolder.GetString2(219820)
            Return objsheet.Index
        Catch ex As Exception
            Return EnumLookup.GetInt(135848)
        End Try
    End Function

    ''' <summary>
    ''' Compares normalised names, so the match ignores whatever TextNormalizer removes. If no sheet
    ''' matches, the function ends without a Return and yields Integer's default 0.
    ''' </summary>
    Private Function IndexOfSheet(ByVal sheetname As String) As Integer
        Try
            Dim acesheet As Excel.Worksheet
            For Each acesheet In acebook.Sheets
                If StringConverter2.AsString(TextNormalizer.Normalize(acesheet.Name)) = StringConverter2.AsString(TextNormalizer.Normalize(sheetname)) Then
                    Return acesheet.Index
                End If
            Next
        Catch ex As Exception
            Return EnumLookup.GetInt(135856)
        End Try
    End Function
#End Region

#Region "Context Mnu"
    Private Sub tgv_Taxonomy_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles tgv_Taxonomy.CellMouseClick
        ' Shows ContextMenuStrip1 at the point saved by tgv_Taxonomy_MouseDown, which fires before
        ' the click event for the same press.
        If e.Button = CType(EnumLookup.GetInt(135860), MouseButtons) And (tgv_Taxonomy.CurrentNode Is Nothing) = (EnumLookup.GetInt(135864) <> 0) Then
            Me.ContextMenuStrip1.Show(Me.tgv_Taxonomy, New Point(Me.hitTestRightClickPoint_X, Me.hitTestRightClickPoint_Y))
        End If
    End Sub

    Private Sub tgv_Taxonomy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tgv_Taxonomy.MouseDown
        ' Coordinates are relative to the tree grid, the control the menu is shown on.
        hitTestRightClickPoint_X = e.X
        hitTestRightClickPoint_Y = e.Y
    End Sub

    Private Sub RemoveMappingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveMappingToolStripMenuItem.Click
        Dim cnt As Integer = Dt_sheet1.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(136076))) & ManifestDataHolder.GetString2(12688)).Length
    End Sub

    Private Sub GoToMappingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GoToMappingToolStripMenuItem.Click
    End Sub

    Private Sub RemoveSelectMappingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveSelectMappingToolStripMenuItem.Click
        ' The mapping sheet is required. Nothing happens when its index cannot be found.
        Dim sheetno As Integer = ExcelSheetInsertionIndex()
        If sheetno <> EnumLookup.GetInt(136084) Then
            For Each cell As DataGridViewCell In tgv_Taxonomy.SelectedCells
                Dim monetaryval As String = ""
                ' Each selected cell's key is built exactly as in the double-click handler for the
                ' same column, so it matches the key stored on the mapping sheet.
                If cell.ColumnIndex = 0 Then
                    monetaryval = StringConverter.ToText(ManifestDataHolder.GetString2(12799) & tgv_Taxonomy.GetNodeForRow(cell.RowIndex).Tag(EnumLookup.GetInt(136096)) & ManifestDataHolder.GetString2(12799))
                ElseIf cell.ColumnIndex = EnumLookup.GetInt(136100) Then
                    monetaryval = StringConverter.ToText(ManifestDataHolder.GetString2(219797) & tgv_Taxonomy.GetNodeForRow(cell.RowIndex).Tag(EnumLookup.GetInt(136112)))
                ElseIf cell.ColumnIndex = EnumLookup.GetInt(136116) Then
                    monetaryval = StringConverter.ToText(ManifestDataHolder.GetString2(219780) & tgv_Taxonomy.GetNodeForRow(cell.RowIndex).Tag(EnumLookup.GetInt(136128)))
                End If
                Dim drw() As DataRow = Dt_sheet1.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(monetaryval) & ManifestDataHolder.GetString2(12688))
                If drw.Length > EnumLookup.GetInt(136132) Then
                    For Each dr As DataRow In drw
                        Dim mappedRow As Double = DoubleConverter.ToDouble(dr(ManifestDataHolder.GetString2(219247)))
                        Dim RangeFinder As Excel.Range = CType(acebook.Sheets(sheetno), Excel.Worksheet).Range(ManifestDataHolder.GetString2(43469) + mappedRow.ToString())
                        ' The formula written by the double-click handler is a prefix, the sheet
                        ' name, a marker, then the cell address. The fixed start and length
                        ' offsets strip the prefix and stop before the marker, recovering the
                        ' sheet name.
                        Dim sheetName As String = SessionState.Clean(RangeFinder.Formula).Substring(EnumLookup.GetInt(136140), SessionState.Clean(RangeFinder.Formula).IndexOf(ManifestDataHolder.GetString2(219865)) - EnumLookup.GetInt(136144))
                        Dim sheetIndex As Integer = IndexOfSheet(sheetName)
                        If sheetIndex <> EnumLookup.GetInt(136148) Then
                            Dim cellAddress As String = SessionState.Clean(RangeFinder.Formula).Substring(SessionState.Clean(RangeFinder.Formula).IndexOf(ManifestDataHolder.GetString2(219865)) + EnumLookup.GetInt(136152))
                            ' Recolours the linked target cell. Then the mapping-sheet row is
                            ' handled through a method called by name and its row is removed from
                            ' `Dt_sheet1`.
                            CType(acebook.Sheets(sheetIndex), Excel.Worksheet).Range(cellAddress).Interior.Color = EnumLookup.GetConstant(136156)
                            Application.DoEvents()
                            CallByName(CType(acebook.Sheets(sheetno), Excel.Worksheet).Rows(DoubleConverter.ToDouble(dr(ManifestDataHolder.GetString2(219247)))), ManifestDataHolder.GetString2(122216), CallType.Method)
                            Dt_sheet1.Rows.Remove(dr)
                            ' Rebuilding `Dt_sheet1` from the sheet after each removal keeps its
                            ' stored row numbers matched to the sheet.
                            GridViewFillValue()
                        End If
                    Next
                End If
            Next
        End If
    End Sub
#End Region

#Region "Set Value in Excel"

    Private Sub tgv_Taxonomy_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles tgv_Taxonomy.CellMouseDoubleClick

        Try
            ' Every step below needs the mapping sheet, so nothing happens when its index cannot
            ' be found.
            Dim sheetno As Integer = ExcelSheetInsertionIndex()

            If sheetno <> EnumLookup.GetInt(135868) Then
                Dim Opensheet As Excel.Worksheet = CType(acebook.ActiveSheet, Excel.Worksheet)

                Dim monetaryval As String = ""
                ' The key is built per column, as at node build time. The current cell value
                ' overwrites any cached one, so export writes what the grid showed at the
                ' double-click. For any other column the key stays empty, and a row with an empty
                ' key is still written.
                If e.ColumnIndex = 0 Then
                    monetaryval = StringConverter.ToText(ManifestDataHolder.GetString2(12799) & tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(135880)) & ManifestDataHolder.GetString2(12799))
                    If hstDummySelection.Contains(monetaryval) Then
                        hstDummySelection.Item(monetaryval) = tgv_Taxonomy.CurrentNode.Cells(EnumLookup.GetInt(135884)).Value
                    Else
                        hstDummySelection.Add(monetaryval, tgv_Taxonomy.CurrentNode.Cells(EnumLookup.GetInt(135888)).Value)
                    End If
                ElseIf e.ColumnIndex = EnumLookup.GetInt(135892) Then
                    monetaryval = StringConverter.ToText(ManifestDataHolder.GetString2(219797) & tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(135904)))
                    If hstDummySelection.Contains(monetaryval) Then
                        hstDummySelection.Item(monetaryval) = tgv_Taxonomy.CurrentNode.Cells(EnumLookup.GetInt(135908)).Value
                    Else
                        hstDummySelection.Add(monetaryval, tgv_Taxonomy.CurrentNode.Cells(EnumLookup.GetInt(135912)).Value)
                    End If
                ElseIf e.ColumnIndex = EnumLookup.GetInt(135916) Then
                    monetaryval = StringConverter.ToText(ManifestDataHolder.GetString2(219780) & tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(135928)))
                    If hstDummySelection.Contains(monetaryval) Then
                        hstDummySelection.Item(monetaryval) = tgv_Taxonomy.CurrentNode.Cells(EnumLookup.GetInt(135932)).Value
                    Else
                        hstDummySelection.Add(monetaryval, tgv_Taxonomy.CurrentNode.Cells(EnumLookup.GetInt(135936)).Value)
                    End If
                End If
                ' Colours the workbook's active cell to show it is now linked.
                exlxbrl.ActiveCell.Interior.Color = RGB(EnumLookup.GetInt(135940), EnumLookup.GetInt(135944), EnumLookup.GetInt(135948))
                Try
                    ' Starts at the row count of a range read by name from the mapping sheet and
                    ' walks down. The first row whose formula cell is empty gets the new mapping,
                    ' so existing rows are never overwritten.
                    Dim RangeFinder As Excel.Range = CType(CallByName(acebook.Sheets(sheetno), ManifestDataHolder.GetString2(219843), CallType.Get), Excel.Range)
                    Dim cnt1 As Integer = EnumLookup.GetInt(135956)
                    While True
                        If StringConverter2.AsString(SessionState.Clean(CType(acebook.Sheets(sheetno), Excel.Worksheet).Range(ManifestDataHolder.GetString2(43469) + (RangeFinder.Rows.Count + cnt1).ToString()).Formula)) = "" Then
                            ' The formula holds a prefix, the active sheet's name, a marker and
                            ' the active cell's address. Export and remove parse it back by
                            ' splitting at that marker.
                            CType(acebook.Sheets(sheetno), Excel.Worksheet).Range(ManifestDataHolder.GetString2(43469) + (RangeFinder.Rows.Count + cnt1).ToString()).Formula = ManifestDataHolder.GetString2(219862) + CallByName(acebook.ActiveSheet, ManifestDataHolder.GetString2(25774), CallType.Get) + ManifestDataHolder.GetString2(219865) + acebook.Application.ActiveCell.Address(ReferenceStyle:=CType(EnumLookup.GetInt(135968), Excel.XlReferenceStyle))
                            CType(acebook.Sheets(sheetno), Excel.Worksheet).Range(ManifestDataHolder.GetString2(43489) + (RangeFinder.Rows.Count + cnt1).ToString()).Value = monetaryval
                            Exit While
                        End If
                        cnt1 = cnt1 + EnumLookup.GetInt(135972)
                    End While
                Catch ex As Exception
                End Try
                ' Saves at once, then rebuilds `Dt_sheet1` so it includes the new row.
                SaveWorkbook()
                GridViewFillValue()
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Method-GridViewFillValue"

    ''' <summary>
    ''' Reads the mappings of the hidden sheet into the mapping table
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GridViewFillValue()
        ' Clears first, so a failed or missing sheet leaves the table empty rather than stale.
        Dt_sheet1.Rows.Clear()
        Dim sheetno As Integer = ExcelSheetInsertionIndex()
        If sheetno <> EnumLookup.GetInt(136028) Then
            ' Walks from the configured start row up to the used range's row count. Rows with an
            ' empty formula are skipped; rows whose read fails are skipped without stopping the
            ' walk.
            For i As Integer = EnumLookup.GetInt(136032) To CType(acebook.Sheets(sheetno), Excel.Worksheet).UsedRange.Rows.Count Step EnumLookup.GetInt(136064)
                Try
                    Dim RangeFinder As Excel.Range = CType(acebook.Sheets(sheetno), Excel.Worksheet).Range(ManifestDataHolder.GetString2(43469) + i.ToString())
                    Dim strvalue As String = StringConverter2.AsString(SessionState.Clean(CType(acebook.Sheets(sheetno), Excel.Worksheet).Range(ManifestDataHolder.GetString2(43489) + i.ToString()).Value))
                    If StringConverter2.AsString(SessionState.Clean(RangeFinder.Formula)) <> "" Then
                        ' Values follow `Dt_sheet1`'s column order: key, formula, address, sheet
                        ' row.
                        Dt_sheet1.Rows.Add(New Object() {strvalue, RangeFinder.Formula, RangeFinder.Address(ReferenceStyle:=CType(EnumLookup.GetInt(136056), Excel.XlReferenceStyle)), RangeFinder.Row})
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

#End Region

#Region "Export Mapping to a New Excel Sheet"

    ''' <summary>
    ''' Writes the mapped values into the workbook and saves it
    ''' </summary>
    ''' <param name="sender">Represents the control that is raising this event.</param>
    ''' <param name="e">Used to pass any additional parameters, or event-related information.</param>
    ''' <remarks></remarks>
    Private Sub btn_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Export.Click
        Dim sfd As SaveFileDialog
        Try
            Dim sheetno As Integer = ExcelSheetInsertionIndex()
            If sheetno <> EnumLookup.GetInt(135976) Then
                ' Progress is sized by the mapping sheet's used row count, the same bound the loop
                ' below runs to.
                SessionState.ProgressInit(EnumLookup.GetInt(135980), CType(acebook.Sheets(sheetno), Excel.Worksheet).UsedRange.Rows.Count)
                For i As Integer = EnumLookup.GetInt(135984) To CType(acebook.Sheets(sheetno), Excel.Worksheet).UsedRange.Rows.Count Step EnumLookup.GetInt(136016)
                    SessionState.ToStr(ManifestDataHolder.GetString2(141833), EnumLookup.GetInt(135988), EnumLookup.GetInt(135992))
                    Try
                        Dim RangeFinder As Excel.Range = CType(acebook.Sheets(sheetno), Excel.Worksheet).Range(ManifestDataHolder.GetString2(43469) + i.ToString())
                        Dim strvalue As String = StringConverter2.AsString(SessionState.Clean(CType(acebook.Sheets(sheetno), Excel.Worksheet).Range(ManifestDataHolder.GetString2(43489) + i.ToString()).Value))
                        If StringConverter2.AsString(SessionState.Clean(RangeFinder.Formula)) <> "" Then
                            ' Sheet name and address are recovered with the same offsets used by
                            ' the remove handler.
                            Dim sheetName As String = SessionState.Clean(RangeFinder.Formula).Substring(EnumLookup.GetInt(136000), SessionState.Clean(RangeFinder.Formula).IndexOf(ManifestDataHolder.GetString2(219865)) - EnumLookup.GetInt(136004))
                            Dim sheetIndex As Integer = IndexOfSheet(sheetName)
                            If sheetIndex <> EnumLookup.GetInt(136008) Then
                                Dim cellAddress As String = SessionState.Clean(RangeFinder.Formula).Substring(SessionState.Clean(RangeFinder.Formula).IndexOf(ManifestDataHolder.GetString2(219865)) + EnumLookup.GetInt(136012))
                                ' Writes the value cached for the row's key. Hashtable returns
                                ' Nothing for a missing key, so unmatched keys write an empty
                                ' value.
                                CType(acebook.Sheets(sheetIndex), Excel.Worksheet).Range(cellAddress).Value = hstDummySelection(strvalue)
                                Application.DoEvents()
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If
        Catch ex As Exception
        End Try
        ' The save dialog is shown even if the mapping loop failed. A cancelled dialog is detected
        ' by an empty file name, and the workbook is then left unsaved.
        SessionState.InputBox_Hide()
        sfd = New SaveFileDialog()
        Try
            sfd.Filter = ManifestDataHolder.GetString2(219130)
            Dim User As System.Windows.Forms.DialogResult = sfd.ShowDialog()
            If sfd.FileName <> "" Then
                exl.Save(sfd.FileName, EnumLookup.GetInt(136024) <> 0, Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
