' Builds and refreshes the taxonomy tree grid from rows of the export data set, then moves the
' selection to a requested node. FillTaxonomyTree, RebuildTaxonomyTree and
' RebuildTaxonomyTreeAndLocate each reset the same shared state before adding one top-level node
' per selected row. That state is NodeList, the tables made by BuildTables, _logBuilder,
' NodePaths, _elementLookup and the grid's nodes. Each top-level node is handed to
' PopulateTreeNodes or BuildTreeLevel for its children. AddChildNodes walks child rows
' recursively, fills each node's cells through late-bound member calls, adds matching amount rows
' into cells, and records nodes in _contextLookup or NodeList. Selecting a node reads
' AppSettings.TargetName or a caller's key through NodePaths and clears TargetName once it has
' been used.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports CefSharp.WinForms
Imports CefSharp
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports DevExpress.XtraEditors
Imports System.Linq
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports System.Reflection
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports unvell.ReoGrid
Imports AxWMPLib

Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

#Region "Taxonomy Code Start Here"

    ''' <summary>
    ''' Expand the Particular Selecte Item.
    ''' </summary>
    Public Sub LocateNode(ByVal FullPath As String)
        ' FullPath is not a path itself but a key into NodePaths. The stored value, converted to
        ' text, is the path that SelectNodeByPath walks. The two Boolean options passed with it
        ' come from manifest integers compared with zero.
        Try
            Dim strFullPath As String = App.StringConverter.ToText(App.HashLookup.GetValue(NodePaths, FullPath))
            SelectNodeByPath(strFullPath, "", App.ManifestKeyHolder.GetInt(369460) <> 0, App.ManifestKeyHolder.GetInt(369464) <> 0)
            ' Expand acts on whatever node SelectNodeByPath left as current. If the path matched
            ' nothing and no node is current, that failure falls to the Catch below like any
            ' other.
            tgv_Taxonomy.CurrentNode.Expand()
        Catch exp As Exception
            ' Any failure in the lookup, selection or expansion is logged, shown to the user as a
            ' formatted message and then passed to Recover, rather than being rethrown to the
            ' caller.
            App.ErrorLogger.LogException(exp)
            Dim mystrMessage As System.Windows.Forms.DialogResult
            mystrMessage = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(exp))
            App.ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' Fill the Taxonomy Tree.
    ''' </summary>
    Public Sub FillTaxonomyTree()
        ' These steps reset every piece of state the build shares: a fresh NodeList, new
        ' ResultTable and _rowSource through BuildTables, a new _logBuilder, and new empty
        ' NodePaths and _elementLookup hashtables. A lookup in NodePaths after this point only
        ' finds entries added during or after this build.
        NodeList = App.ListFactory.CreateStyle()
        BuildTables()
        _logBuilder = App.ReportBuilderFactory.CreateBuilder()
        ' The grid is cleared before rows are added, so each call rebuilds the tree from nothing
        ' instead of appending a second copy of the roots.
        tgv_Taxonomy.Nodes.Clear()
        NodePaths = App.HashtableFactory.Create()
        _elementLookup = App.HashtableFactory.Create()
        tgv_Taxonomy.Nodes.Clear()
        _elementLookup = App.HashtableFactory.Create()
        ' Root rows come from one table of AppSettings.ExportData, selected by a manifest filter
        ' expression. This selector takes a filter only, while the rebuild methods also pass a
        ' sort expression.
        Dim dtr As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(26001))
        ' awdd walks the selected rows, starting and stepping by manifest integers. Each row is
        ' handled inside its own Try, so a row that fails is logged and skipped while the
        ' remaining rows are still built.
        Dim awdd As Integer = App.ManifestKeyHolder.GetInt(369468)
        While awdd < dtr.Length
            Dim drhh As DataRow = dtr(awdd)
            Try
                ' A node is added at the root level, but the node filled below is fetched from
                ' Nodes by a manifest index rather than taken from the value Add returned.
                Dim tncnode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add(App.ManifestDataHolder.GetString2(4552))
                Dim tncnodemain As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(369472))
                ' nodenodename is a detached TreeNode used as a holder. Its text is set from the
                ' row's key field through KeyConverter, its name is set from that text, and its
                ' text later becomes a grid cell value.
                Dim nodenodename As TreeNode = App.TreeNodeFactory.CreateNode()
                App.TreeNodeTextSetter.SetText(nodenodename, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(drhh, App.ManifestDataHolder.GetString2(21130))))
                App.NodeKeySetter.SetName(nodenodename, App.NodeKeyProvider.GetText(nodenodename))

                ' Each node's Tag gets its own new list from ListFactory, so no two nodes share
                ' one tag list.
                App.NodeTagSetter.SetTag(tncnodemain, App.ListFactory.CreateStyle())

                ' Cell values are set through a late-bound call: the member named by a manifest
                ' string is invoked on the node's Cells with args, and flags marks which arguments
                ' may be written back. argValues and copyBack are the same arrays as args and
                ' flags, not copies, so anything the invoker stores in them is visible to the
                ' check below.
                Dim cells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim memberName As String = App.ManifestDataHolder.GetString2(32923)
                Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(369476) - 1) {}
                Dim sourceRow As DataRow
                sourceRow = drhh
                args(App.ManifestKeyHolder.GetInt(369480)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(26016))
                Dim argValues As Object() = args
                Dim flags As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(369484) - 1) {}
                flags(App.ManifestKeyHolder.GetInt(369488)) = App.ManifestKeyHolder.GetInt(369492) <> 0
                Dim copyBack As Boolean() = flags
                App.MemberInvoker.CallMember(cells, Nothing, memberName, args, Nothing, Nothing, flags, App.ManifestKeyHolder.GetInt(369496) <> 0)
                ' When the copy-back flag is still set after the call, the argument value is
                ' unwrapped twice and stored into the same field of the source row. This keeps the
                ' row in step with what the call may have changed.
                If copyBack(App.ManifestKeyHolder.GetInt(369500)) Then
                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(369504)))))
                End If

                ' The same pattern repeats for a second row field. copyBack and argValues are
                ' repointed at the new arrays; without that, the check below would read the first
                ' call's flag and value.
                Dim tagCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim tagMember As String = App.ManifestDataHolder.GetString2(32923)
                Dim tagArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369508) - 1) {}
                sourceRow = drhh
                tagArgs(App.ManifestKeyHolder.GetInt(369512)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                argValues = tagArgs
                Dim tagFlags As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(369516) - 1) {}
                tagFlags(App.ManifestKeyHolder.GetInt(369520)) = App.ManifestKeyHolder.GetInt(369524) <> 0
                copyBack = tagFlags
                App.MemberInvoker.CallMember(tagCells, Nothing, tagMember, tagArgs, Nothing, Nothing, tagFlags, App.ManifestKeyHolder.GetInt(369528) <> 0)
                If copyBack(App.ManifestKeyHolder.GetInt(369532)) Then
                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(369536)))))
                End If

                ' The holder takes the row's first field only after both late-bound calls, so any
                ' value they wrote back into the row is the one applied here.
                App.NodeNameSetter.Apply(nodenodename, App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(drhh, App.ManifestDataHolder.GetString2(26016))))
                ' Writing the holder's text into a grid cell has its own Try. A failure there is
                ' logged, and the node still gets its image and its children.
                Try
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tncnodemain.Cells, App.ManifestKeyHolder.GetInt(369540)), App.NodeKeyProvider.GetText(nodenodename))
                Catch ex As Exception
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try
                ' Every root node gets the same ImageIndex, a manifest integer.
                tncnodemain.ImageIndex = App.ManifestKeyHolder.GetInt(369544)
                ' Children come from PopulateTreeNodes, given the row, the node, the same table
                ' the roots came from, a manifest string and a manifest integer.
                ' RebuildTaxonomyTreeAndLocate calls it with a different string.
                PopulateTreeNodes(drhh, tncnodemain, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(387865), App.ManifestKeyHolder.GetInt(369548))
            Catch ex As Exception
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
            End Try
            ' The step is a manifest integer. A failed row has already been caught above, so the
            ' counter always advances and the loop cannot stall on it.
            awdd = awdd + App.ManifestKeyHolder.GetInt(369552)
        End While

        ' After all roots exist, the root at a manifest index is expanded. This sits in its own
        ' Try, so an empty tree where that index may not exist is only logged and the target
        ' selection below still runs.
        Try
            tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(369556)).Expand()
        Catch exp As Exception
            App.ErrorLogger.LogException(exp)
            App.ErrorHandler.Recover()
        End Try

        Try
            ' A non-empty AppSettings.TargetName asks for a node to be selected once the tree is
            ' built. The name is translated through NodePaths to a path, selected, expanded and
            ' then cleared, so a later rebuild or MoveFocus does not jump back to it.
            If App.StringComparer.CompareString(App.AppSettings.TargetName, "", App.ManifestKeyHolder.GetInt(369560) <> 0) <> 0 Then
                Dim strFullPath As String = App.StringConverter.ToText(App.HashLookup.GetValue(NodePaths, App.AppSettings.TargetName))
                SelectNodeByPath(strFullPath, "", App.ManifestKeyHolder.GetInt(369564) <> 0, App.ManifestKeyHolder.GetInt(369568) <> 0)
                tgv_Taxonomy.CurrentNode.Expand()
                ' TargetName is cleared only if no step above threw. After a failure the target
                ' stays set, and the next call that checks it tries again.
                App.AppSettings.TargetName = ""
            End If
        Catch exp As Exception
            ' Unlike the expand step above, a failure here is also shown to the user before
            ' Recover runs.
            App.ErrorLogger.LogException(exp)
            Dim mystrMessage As System.Windows.Forms.DialogResult
            mystrMessage = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(exp))
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' MoveFocus runs only the target-selection step of FillTaxonomyTree against the tree as it
    ''' stands. It finds a path only if NodePaths already holds an entry for TargetName from an
    ''' earlier build.
    ''' </summary>
    Public Sub MoveFocus()
        Try
            ' An empty TargetName means nothing was requested, and the method does nothing. A set
            ' name is cleared after a successful selection, so a second call right after the first
            ' does nothing.
            If App.StringComparer.CompareString(App.AppSettings.TargetName, "", App.ManifestKeyHolder.GetInt(369572) <> 0) <> 0 Then
                Dim strFullPath As String = App.StringConverter.ToText(App.HashLookup.GetValue(NodePaths, App.AppSettings.TargetName))
                SelectNodeByPath(strFullPath, "", App.ManifestKeyHolder.GetInt(369576) <> 0, App.ManifestKeyHolder.GetInt(369580) <> 0)
                tgv_Taxonomy.CurrentNode.Expand()
                App.AppSettings.TargetName = ""
            End If
        Catch exp As Exception
            App.ErrorLogger.LogException(exp)
            Dim mystrMessage As System.Windows.Forms.DialogResult
            mystrMessage = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(exp))
            App.ErrorHandler.Recover()
        End Try
    End Sub
#End Region

#Region "Financial Code Start Here"
    ''' <summary>
    ''' BuildTables creates fresh ResultTable and _rowSource tables and resets RowSequence to a
    ''' manifest start value. Each of the three tree builders calls it, so rows gathered by an
    ''' earlier build are dropped when the tree is rebuilt.
    ''' </summary>
    Private Sub BuildTables()
        RowSequence = App.ManifestKeyHolder.GetInt(369240)
        ResultTable = App.DataTableFactory.CreateTable()
        ' Each column's type is resolved at run time from one of two manifest type names. Several
        ' of these column names are the same manifest strings that AddChildNodes uses as field
        ' names when it reads taxonomy and amount rows.
        Dim Col1 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(26016), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        Dim col2 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(219181), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        Dim col3 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(128536), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        Dim col4 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(219188), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        Dim Col5 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(135666), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim Col6 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(219197), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim Col8 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(28060), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim Col9 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(21113), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim Col10 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(81708), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim Col11 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(81691), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim Col12 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(36402), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim Col13 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(ResultTable), App.ManifestDataHolder.GetString2(21383), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        ' The table is handed to TableChangesAccepter only after all of its columns exist.
        App.TableChangesAccepter.AcceptChanges(ResultTable)
        ' _rowSource gets three columns, the first sharing its name and type with one ResultTable
        ' column. Like ResultTable, it is marked unchanged only once its schema is complete.
        _rowSource = App.DataTableFactory.CreateTable()
        Dim Cols1 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_rowSource), App.ManifestDataHolder.GetString2(135666), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim Cols2 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_rowSource), App.ManifestDataHolder.GetString2(19943), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(12530)))
        Dim Cols4 As DataColumn = App.ColumnFactory.AddColumn(App.SchemaReader.GetColumns(_rowSource), App.ManifestDataHolder.GetString2(45848), App.TypeResolver2.ResolveType(App.ManifestDataHolder.GetString2(76066)))
        App.TableChangesAccepter.AcceptChanges(_rowSource)
    End Sub

#Region "Financial Tree"
    ''' <summary>
    ''' Works like FillTaxonomyTree, but first calls LoadColumnIndexes and reports row counts
    ''' through SessionState.ShowError. It also selects roots with a sort expression, builds
    ''' children with BuildTreeLevel, and sets one grid column's ReadOnly state.
    ''' </summary>
    Private Sub RebuildTaxonomyTree()
        LoadColumnIndexes()
        NodeList = App.ListFactory.CreateStyle()
        BuildTables()
        _logBuilder = App.ReportBuilderFactory.CreateBuilder()
        tgv_Taxonomy.Nodes.Clear()
        NodePaths = App.HashtableFactory.Create()
        _elementLookup = App.HashtableFactory.Create()
        tgv_Taxonomy.Nodes.Clear()
        _elementLookup = App.HashtableFactory.Create()
        Dim countMessage As String = App.ManifestDataHolder.GetString2(387778)
        ' Two counts are reported before building: all rows in the source table, then the rows the
        ' root filter selects. Each is formatted into a manifest message by FilterBuilder. For
        ' example, with 120 rows of which 8 pass the filter, the first message carries 120 and the
        ' second 8.
        Dim counter As Integer = App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559))))
        App.SessionState.ShowError(App.FilterBuilder.BuildFilter(countMessage, App.IndexBoxer.Box(counter)))
        Dim selectedMessage As String = App.ManifestDataHolder.GetString2(469748)
        counter = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(26001), App.ManifestDataHolder.GetString2(149393)).Length
        App.SessionState.ShowError(App.FilterBuilder.BuildFilter(selectedMessage, App.IndexBoxer.Box(counter)))
        ' The root selection runs again instead of reusing the array counted above. Both calls use
        ' the same filter and sort, so dtrd.Length matches the reported count unless the table
        ' changed between them.
        Dim dtrd() As DataRow = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(26001), App.ManifestDataHolder.GetString2(149393))

        ' counter now becomes the loop index, starting at a manifest integer. Its earlier value,
        ' the selected-row count, is no longer needed.
        counter = App.ManifestKeyHolder.GetInt(369244)
        While counter < dtrd.Length
            Dim drhh As DataRow = dtrd(counter)
            Try
                ' As in FillTaxonomyTree, a node is added at the root level and the node filled
                ' below is fetched by a manifest index. The holder TreeNode and the late-bound
                ' cell writes follow the same steps.
                Dim tncnode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add(App.ManifestDataHolder.GetString2(4552))
                Dim tncnodemain As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(369248))
                Dim nodenodename As TreeNode = App.TreeNodeFactory.CreateNode()
                App.TreeNodeTextSetter.SetText(nodenodename, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(drhh, App.ManifestDataHolder.GetString2(21130))))
                App.NodeKeySetter.SetName(nodenodename, App.NodeKeyProvider.GetText(nodenodename))

                App.NodeTagSetter.SetTag(tncnodemain, App.ListFactory.CreateStyle())

                ' Late-bound cell write with copy-back. args and flags are shared with argValues
                ' and copyBack, so any value the invoker changes reaches the row update below.
                Dim cells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim memberName As String = App.ManifestDataHolder.GetString2(32923)
                Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(369252) - 1) {}
                Dim sourceRow As DataRow
                sourceRow = drhh
                args(App.ManifestKeyHolder.GetInt(369256)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(26016))
                Dim argValues As Object() = args
                Dim flags As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(369260) - 1) {}
                flags(App.ManifestKeyHolder.GetInt(369264)) = App.ManifestKeyHolder.GetInt(369268) <> 0
                Dim copyBack As Boolean() = flags
                App.MemberInvoker.CallMember(cells, Nothing, memberName, args, Nothing, Nothing, flags, App.ManifestKeyHolder.GetInt(369272) <> 0)
                If copyBack(App.ManifestKeyHolder.GetInt(369276)) Then
                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(369280)))))
                End If

                ' Second cell write, for the next row field. copyBack is repointed at the new flag
                ' array before it is checked.
                Dim tagCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim tagMember As String = App.ManifestDataHolder.GetString2(32923)
                Dim tagArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369284) - 1) {}
                sourceRow = drhh
                tagArgs(App.ManifestKeyHolder.GetInt(369288)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                argValues = tagArgs
                Dim tagFlags As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(369292) - 1) {}
                tagFlags(App.ManifestKeyHolder.GetInt(369296)) = App.ManifestKeyHolder.GetInt(369300) <> 0
                copyBack = tagFlags
                App.MemberInvoker.CallMember(tagCells, Nothing, tagMember, tagArgs, Nothing, Nothing, tagFlags, App.ManifestKeyHolder.GetInt(369304) <> 0)
                If copyBack(App.ManifestKeyHolder.GetInt(369308)) Then
                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(369312)))))
                End If

                App.NodeNameSetter.Apply(nodenodename, App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(drhh, App.ManifestDataHolder.GetString2(26016))))
                Try
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tncnodemain.Cells, App.ManifestKeyHolder.GetInt(369316)), App.NodeKeyProvider.GetText(nodenodename))
                    ' Inside the same Try as the cell write, the grid column at a manifest index
                    ' has its ReadOnly state set from a manifest flag. This repeats for every root
                    ' with the same arguments.
                    App.ColumnReadOnlySetter.SetReadOnly(App.GridColumnReader.GetColumn(App.ColumnsAccessor.GetColumns(tgv_Taxonomy), App.ManifestKeyHolder.GetInt(369320)), App.ManifestKeyHolder.GetInt(369324) <> 0)
                Catch ex As Exception
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try
                ' BuildTreeLevel fills the node's children before childCount is read, so the
                ' message below reports how many direct children it added.
                BuildTreeLevel(drhh, tncnodemain, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(387865), App.ManifestKeyHolder.GetInt(369328))
                Dim messagePrefix As String = App.ManifestDataHolder.GetString2(387840)
                Dim nodeText As String = App.NodeKeyProvider.GetText(nodenodename)
                Dim messageSuffix As String = App.ManifestDataHolder.GetString2(157575)
                Dim childCount As Integer = tncnodemain.Nodes.Count
                ' The per-root progress message joins a prefix, the holder's text, a suffix and
                ' the direct child count. If building this root throws earlier, control jumps to
                ' the Catch and no message appears for that root.
                App.SessionState.ShowError(App.FilterBuilder2.BuildFilter(messagePrefix, nodeText, messageSuffix, App.IndexBoxer.Box(childCount)))
            Catch ex As Exception
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
            End Try
            counter = counter + App.ManifestKeyHolder.GetInt(369332)
        End While

        Try
            ' The root at a manifest index is expanded in its own Try, so an empty tree is logged
            ' without stopping the target selection.
            tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(369336)).Expand()
        Catch exp As Exception
            App.ErrorLogger.LogException(exp)
            App.ErrorHandler.Recover()
        End Try

        Try
            ' Unlike FillTaxonomyTree, an empty path from NodePaths skips SelectNodeByPath here.
            ' CurrentNode is still expanded and TargetName is still cleared, so the target is used
            ' up even when no path was stored for it.
            If App.StringComparer.CompareString(App.AppSettings.TargetName, "", App.ManifestKeyHolder.GetInt(369340) <> 0) <> 0 Then
                Dim strFullPath As String = App.StringConverter.ToText(App.HashLookup.GetValue(NodePaths, App.AppSettings.TargetName))
                If App.StringComparer.CompareString(strFullPath, "", App.ManifestKeyHolder.GetInt(369344) <> 0) <> 0 Then
                    SelectNodeByPath(strFullPath, "", App.ManifestKeyHolder.GetInt(369348) <> 0, App.ManifestKeyHolder.GetInt(369352) <> 0)
                End If
                ' This Expand runs whether or not a path was selected, so it acts on whatever node
                ' was current before. If there is none, the failure goes to the Catch below and
                ' TargetName stays set.
                tgv_Taxonomy.CurrentNode.Expand()
                App.AppSettings.TargetName = ""
            End If
        Catch er As Exception
            App.ErrorLogger.LogException(er)
            Dim mystrMessage As System.Windows.Forms.DialogResult
            mystrMessage = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(er))
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as RebuildTaxonomyTree, but the children are built by PopulateTreeNodes with a
    ''' different manifest string, and afterwards it tries to locate a node.
    ''' </summary>
    Private Sub RebuildTaxonomyTreeAndLocate()
        LoadColumnIndexes()
        NodeList = App.ListFactory.CreateStyle()
        BuildTables()
        _logBuilder = App.ReportBuilderFactory.CreateBuilder()
        tgv_Taxonomy.Nodes.Clear()
        NodePaths = App.HashtableFactory.Create()
        _elementLookup = App.HashtableFactory.Create()
        tgv_Taxonomy.Nodes.Clear()
        _elementLookup = App.HashtableFactory.Create()
        Dim countMessage As String = App.ManifestDataHolder.GetString2(387778)
        ' The same two counts as in RebuildTaxonomyTree are reported before the roots are selected
        ' a second time for the loop.
        Dim counter As Integer = App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559))))
        App.SessionState.ShowError(App.FilterBuilder.BuildFilter(countMessage, App.IndexBoxer.Box(counter)))
        Dim selectedMessage As String = App.ManifestDataHolder.GetString2(469748)
        counter = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(26001), App.ManifestDataHolder.GetString2(149393)).Length
        App.SessionState.ShowError(App.FilterBuilder.BuildFilter(selectedMessage, App.IndexBoxer.Box(counter)))
        Dim dtrd() As DataRow = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(26001), App.ManifestDataHolder.GetString2(149393))

        ' The root loop matches RebuildTaxonomyTree, except that no column is set read-only and
        ' PopulateTreeNodes builds the children.
        counter = App.ManifestKeyHolder.GetInt(369356)
        While counter < dtrd.Length
            Dim drhh As DataRow = dtrd(counter)
            Try
                Dim tncnode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add(App.ManifestDataHolder.GetString2(4552))
                Dim tncnodemain As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(369360))
                Dim nodenodename As TreeNode = App.TreeNodeFactory.CreateNode()
                App.TreeNodeTextSetter.SetText(nodenodename, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(drhh, App.ManifestDataHolder.GetString2(21130))))
                App.NodeKeySetter.SetName(nodenodename, App.NodeKeyProvider.GetText(nodenodename))

                App.NodeTagSetter.SetTag(tncnodemain, App.ListFactory.CreateStyle())

                ' Late-bound cell write from the row's first field. The shared args and flags
                ' arrays let the invoker hand a changed value back into the row.
                Dim cells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim memberName As String = App.ManifestDataHolder.GetString2(32923)
                Dim args As Object() = New Object(App.ManifestKeyHolder.GetInt(369364) - 1) {}
                Dim sourceRow As DataRow
                sourceRow = drhh
                args(App.ManifestKeyHolder.GetInt(369368)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(26016))
                Dim argValues As Object() = args
                Dim flags As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(369372) - 1) {}
                flags(App.ManifestKeyHolder.GetInt(369376)) = App.ManifestKeyHolder.GetInt(369380) <> 0
                Dim copyBack As Boolean() = flags
                App.MemberInvoker.CallMember(cells, Nothing, memberName, args, Nothing, Nothing, flags, App.ManifestKeyHolder.GetInt(369384) <> 0)
                If copyBack(App.ManifestKeyHolder.GetInt(369388)) Then
                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(369392)))))
                End If

                ' Second cell write for the next field, with copyBack repointed before its check.
                Dim tagCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim tagMember As String = App.ManifestDataHolder.GetString2(32923)
                Dim tagArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369396) - 1) {}
                sourceRow = drhh
                tagArgs(App.ManifestKeyHolder.GetInt(369400)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                argValues = tagArgs
                Dim tagFlags As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(369404) - 1) {}
                tagFlags(App.ManifestKeyHolder.GetInt(369408)) = App.ManifestKeyHolder.GetInt(369412) <> 0
                copyBack = tagFlags
                App.MemberInvoker.CallMember(tagCells, Nothing, tagMember, tagArgs, Nothing, Nothing, tagFlags, App.ManifestKeyHolder.GetInt(369416) <> 0)
                If copyBack(App.ManifestKeyHolder.GetInt(369420)) Then
                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(369424)))))
                End If

                App.NodeNameSetter.Apply(nodenodename, App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(drhh, App.ManifestDataHolder.GetString2(26016))))
                Try
                    App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tncnodemain.Cells, App.ManifestKeyHolder.GetInt(369428)), App.NodeKeyProvider.GetText(nodenodename))
                Catch ex As Exception
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try
                ' Child building goes through PopulateTreeNodes here. The progress message below
                ' depends on it having finished.
                PopulateTreeNodes(drhh, tncnodemain, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219316), App.ManifestKeyHolder.GetInt(369432))
                Dim messagePrefix As String = App.ManifestDataHolder.GetString2(387840)
                Dim nodeText As String = App.NodeKeyProvider.GetText(nodenodename)
                Dim messageSuffix As String = App.ManifestDataHolder.GetString2(157575)
                Dim childCount As Integer = tncnodemain.Nodes.Count
                ' If any step above throws for this root, the message is skipped and the loop goes
                ' on to the next row.
                App.SessionState.ShowError(App.FilterBuilder2.BuildFilter(messagePrefix, nodeText, messageSuffix, App.IndexBoxer.Box(childCount)))
            Catch ex As Exception
                App.ErrorLogger.LogException(ex)
                App.ErrorHandler.Recover()
            End Try
            counter = counter + App.ManifestKeyHolder.GetInt(369436)
        End While

        ' The expand has its own Try, so an empty tree where the manifest index may not exist is
        ' only logged.
        Try
            tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(369440)).Expand()
        Catch exp As Exception
            App.ErrorLogger.LogException(exp)
            App.ErrorHandler.Recover()
        End Try

        Try
            ' Here both the expand and clearing TargetName sit inside the non-empty-path check. A
            ' target with no stored path stays in AppSettings.TargetName for a later attempt.
            If App.StringComparer.CompareString(App.AppSettings.TargetName, "", App.ManifestKeyHolder.GetInt(369444) <> 0) <> 0 Then
                Dim strFullPath As String = App.StringConverter.ToText(App.HashLookup.GetValue(NodePaths, App.AppSettings.TargetName))
                If App.StringComparer.CompareString(strFullPath, "", App.ManifestKeyHolder.GetInt(369448) <> 0) <> 0 Then
                    SelectNodeByPath(strFullPath, "", App.ManifestKeyHolder.GetInt(369452) <> 0, App.ManifestKeyHolder.GetInt(369456) <> 0)
                    tgv_Taxonomy.CurrentNode.Expand()
                    App.AppSettings.TargetName = ""
                End If
            End If
            LocateNode()
        Catch er As Exception
            App.ErrorLogger.LogException(er)
            Dim mystrMessage As System.Windows.Forms.DialogResult
            mystrMessage = App.MessageDisplayer.Show(App.ExceptionFormatter.FormatMessage(er))
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Load the Financial Concept PA values.
    ''' </summary>
    Private Sub AddChildNodes(ByVal dr As DataRow, ByVal n As AdvancedDataGridView.TreeGridNode, ByVal dt As DataTable, Optional ByVal nodename As String = "")
        ' Selects the child rows of dr from dt and adds one grid node per row under n. For each
        ' row it fills the cells, adds matching amount rows into them, then recurses with that
        ' row, so the whole subtree below n is built depth-first.
        Dim dr1 As DataRow()
        'condition check for integrated and consecutive normal tagging.
        If App.StringComparer.CompareString(nodename, "", App.ManifestKeyHolder.GetInt(369584) <> 0) = 0 Then
            ' With no nodename, five pieces are filled: manifest text joined with dr's two key
            ' values, both passed through KeyConverter. Both branches sort the result with the
            ' same manifest expression.
            Dim filterTable As DataTable = dt
            Dim filterParts As String() = New String(App.ManifestKeyHolder.GetInt(369588) - 1) {}
            filterParts(App.ManifestKeyHolder.GetInt(369592)) = App.ManifestDataHolder.GetString2(360108)
            filterParts(App.ManifestKeyHolder.GetInt(369596)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(27604)))
            filterParts(App.ManifestKeyHolder.GetInt(369600)) = App.ManifestDataHolder.GetString2(387904)
            filterParts(App.ManifestKeyHolder.GetInt(369604)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(28060)))
            filterParts(App.ManifestKeyHolder.GetInt(369608)) = App.ManifestDataHolder.GetString2(12688)
            dr1 = App.RowSelector.SelectRows(filterTable, App.ArrayJoiner.JoinValues(filterParts), App.ManifestDataHolder.GetString2(128608))
        Else
            ' A non-empty nodename adds a leading clause for it, so seven pieces are joined. The
            ' clauses on dr's two key values stay the same.
            Dim filterTable As DataTable = dt
            Dim filterParts As String() = New String(App.ManifestKeyHolder.GetInt(369612) - 1) {}
            filterParts(App.ManifestKeyHolder.GetInt(369616)) = App.ManifestDataHolder.GetString2(219526)
            filterParts(App.ManifestKeyHolder.GetInt(369620)) = nodename
            filterParts(App.ManifestKeyHolder.GetInt(369624)) = App.ManifestDataHolder.GetString2(387949)
            filterParts(App.ManifestKeyHolder.GetInt(369628)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(27604)))
            filterParts(App.ManifestKeyHolder.GetInt(369632)) = App.ManifestDataHolder.GetString2(387904)
            filterParts(App.ManifestKeyHolder.GetInt(369636)) = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(28060)))
            filterParts(App.ManifestKeyHolder.GetInt(369640)) = App.ManifestDataHolder.GetString2(12688)
            dr1 = App.RowSelector.SelectRows(filterTable, App.ArrayJoiner.JoinValues(filterParts), App.ManifestDataHolder.GetString2(128608))
        End If
        Dim drChildren As DataRow() = dr1
        ' An empty selection skips the loop entirely. This is where the recursion stops: a row
        ' with no matching children adds nothing under its node.
        Dim rowIndex As Integer = App.ManifestKeyHolder.GetInt(369644)
        While rowIndex < drChildren.Length
            Dim dr2 As DataRow = drChildren(rowIndex)
            Try
                ' A child is added with empty text. The node filled below is fetched by counting
                ' back from the end of n.Nodes by a manifest integer.
                Dim tncnode As AdvancedDataGridView.TreeGridNode = n.Nodes.Add("")
                Dim tncnodemain As AdvancedDataGridView.TreeGridNode = n.Nodes(n.Nodes.Count - App.ManifestKeyHolder.GetInt(369648))

                ' Here nodenodename is a plain string, not a TreeNode. It may be trimmed below
                ' before it is written to a cell and used in the amount filters.
                Dim nodenodename As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(21130)))
                App.NodeTagSetter.SetTag(tncnodemain, App.ListFactory.CreateStyle())

                ' Late-bound write of the row's first field into a cell. If the copy-back flag
                ' stays set, the returned value is stored back into the row.
                Dim labelCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim labelMember As String = App.ManifestDataHolder.GetString2(32923)
                Dim labelArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369652) - 1) {}
                Dim sourceRow As DataRow
                sourceRow = dr2
                labelArgs(App.ManifestKeyHolder.GetInt(369656)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(26016))
                Dim argValues As Object() = labelArgs
                Dim labelFlags As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(369660) - 1) {}
                labelFlags(App.ManifestKeyHolder.GetInt(369664)) = App.ManifestKeyHolder.GetInt(369668) <> 0
                Dim copyBack As Boolean() = labelFlags
                App.MemberInvoker.CallMember(labelCells, Nothing, labelMember, labelArgs, Nothing, Nothing, labelFlags, App.ManifestKeyHolder.GetInt(369672) <> 0)
                If copyBack(App.ManifestKeyHolder.GetInt(369676)) Then
                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(369680)))))
                End If

                ' The type cell is chosen by normalizing this row field and comparing it with two
                ' manifest strings. A first match writes one fixed manifest value, a second match
                ' writes another, and any other value is written as it stands with the usual
                ' copy-back. The fixed-value branches pass no flag array, so nothing is copied
                ' back there.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218199), App.ManifestKeyHolder.GetInt(369684) <> 0) = 0 Then
                    Dim typeCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                    Dim typeMember As String = App.ManifestDataHolder.GetString2(32923)
                    Dim typeArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369688) - 1) {}
                    typeArgs(App.ManifestKeyHolder.GetInt(369692)) = App.ManifestDataHolder.GetString2(218210)
                    App.MemberInvoker.CallMember(typeCells, Nothing, typeMember, typeArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(369696) <> 0)
                ElseIf App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(218176)))))), App.ManifestDataHolder.GetString2(218215), App.ManifestKeyHolder.GetInt(369700) <> 0) = 0 Then
                    Dim typeCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                    Dim typeMember As String = App.ManifestDataHolder.GetString2(32923)
                    Dim typeArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369704) - 1) {}
                    typeArgs(App.ManifestKeyHolder.GetInt(369708)) = App.ManifestDataHolder.GetString2(218228)
                    App.MemberInvoker.CallMember(typeCells, Nothing, typeMember, typeArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(369712) <> 0)
                Else
                    Dim typeCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                    Dim typeMember As String = App.ManifestDataHolder.GetString2(32923)
                    Dim typeArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369716) - 1) {}
                    sourceRow = dr2
                    typeArgs(App.ManifestKeyHolder.GetInt(369720)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(218176))
                    argValues = typeArgs
                    Dim typeFlags As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(369724) - 1) {}
                    typeFlags(App.ManifestKeyHolder.GetInt(369728)) = App.ManifestKeyHolder.GetInt(369732) <> 0
                    copyBack = typeFlags
                    App.MemberInvoker.CallMember(typeCells, Nothing, typeMember, typeArgs, Nothing, Nothing, typeFlags, App.ManifestKeyHolder.GetInt(369736) <> 0)
                    If copyBack(App.ManifestKeyHolder.GetInt(369740)) Then
                        App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(218176), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(369744)))))
                    End If
                End If

                ' The next cell receives the field that also supplies _currentFileName below, with
                ' copy-back into the row.
                Dim tagCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim tagMember As String = App.ManifestDataHolder.GetString2(32923)
                Dim tagArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369748) - 1) {}
                sourceRow = dr2
                tagArgs(App.ManifestKeyHolder.GetInt(369752)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(27604))
                argValues = tagArgs
                Dim tagFlags As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(369756) - 1) {}
                tagFlags(App.ManifestKeyHolder.GetInt(369760)) = App.ManifestKeyHolder.GetInt(369764) <> 0
                copyBack = tagFlags
                App.MemberInvoker.CallMember(tagCells, Nothing, tagMember, tagArgs, Nothing, Nothing, tagFlags, App.ManifestKeyHolder.GetInt(369768) <> 0)
                If copyBack(App.ManifestKeyHolder.GetInt(369772)) Then
                    App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(27604), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(argValues(App.ManifestKeyHolder.GetInt(369776)))))
                End If

                ' Two more cells are set to manifest integer values through the same late-bound
                ' call, with no flag array and so no copy-back.
                Dim valueCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim valueMember As String = App.ManifestDataHolder.GetString2(32923)
                Dim valueArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369780) - 1) {}
                valueArgs(App.ManifestKeyHolder.GetInt(369784)) = App.ManifestKeyHolder.GetInt(369788)
                App.MemberInvoker.CallMember(valueCells, Nothing, valueMember, valueArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(369792) <> 0)

                Dim levelCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                Dim levelMember As String = App.ManifestDataHolder.GetString2(32923)
                Dim levelArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369796) - 1) {}
                levelArgs(App.ManifestKeyHolder.GetInt(369800)) = App.ManifestKeyHolder.GetInt(369804)
                App.MemberInvoker.CallMember(levelCells, Nothing, levelMember, levelArgs, Nothing, Nothing, Nothing, App.ManifestKeyHolder.GetInt(369808) <> 0)

                ' When this normalized row field matches a manifest string, _currentFileName is
                ' taken from the row and nodenodename is cut to the text after a manifest
                ' substring plus a manifest offset. For example, if the substring starts at
                ' position 6 and the offset is 1, the text from position 7 on is kept.
                ' _currentFileName is a form field, so a row that does not match keeps the value
                ' set by an earlier row, including a parent's.
                If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(219576)))))), App.ManifestDataHolder.GetString2(19952), App.ManifestKeyHolder.GetInt(369812) <> 0) = 0 Then
                    _currentFileName = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(27604)))
                    nodenodename = App.StringConverter2.AsString(App.StringSlicer.Substring(nodenodename, App.IndexFinder.IndexOf(nodenodename, App.ManifestDataHolder.GetString2(26361)) + App.ManifestKeyHolder.GetInt(369816)))
                End If
                ' The possibly trimmed name is written to a cell, and the same text is used as the
                ' name in both amount filters.
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tncnodemain.Cells, App.ManifestKeyHolder.GetInt(369820)), nodenodename)

                Try
                    ' Only rows with a non-empty value in this field are recorded in
                    ' _contextLookup. The key is that value and the entry is the node's full index
                    ' path from tgv_Financial. A failed add is logged and the node build goes on.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(21113))))), "", App.ManifestKeyHolder.GetInt(369824) <> 0) <> 0 Then
                        App.HashAdder.AddEntry(_contextLookup, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(21113))), tgv_Financial.FullIndexPath(tncnodemain))
                    End If
                Catch ex As Exception
                    App.ErrorLogger.LogException(ex)
                    App.ErrorHandler.Recover()
                End Try

                Try
                    ' Amount rows come from the export data set table at a manifest index. They
                    ' are filtered on the possibly trimmed node name, _currentFileName and
                    ' AppSettings.Original, each value passing through SessionState.ToStr before
                    ' the pieces are joined.
                    Dim DALdpl As DataTable = App.TableAccess.Fetch(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestKeyHolder.GetInt(369828))
                    Dim filterValues As String() = New String(App.ManifestKeyHolder.GetInt(369832) - 1) {}
                    filterValues(App.ManifestKeyHolder.GetInt(369836)) = App.ManifestDataHolder.GetString2(12716)
                    filterValues(App.ManifestKeyHolder.GetInt(369840)) = App.SessionState.ToStr(nodenodename)
                    filterValues(App.ManifestKeyHolder.GetInt(369844)) = App.ManifestDataHolder.GetString2(360075)
                    filterValues(App.ManifestKeyHolder.GetInt(369848)) = App.SessionState.ToStr(_currentFileName)
                    filterValues(App.ManifestKeyHolder.GetInt(369852)) = App.ManifestDataHolder.GetString2(21329)
                    filterValues(App.ManifestKeyHolder.GetInt(369856)) = App.AppSettings.Original
                    Dim DRowArray As DataRow() = App.RowSelector2.Select(DALdpl, App.ArrayJoiner.JoinValues(filterValues))
                    Dim rowPos As Integer
                    Dim drDALEach As DataRow
                    rowPos = App.ManifestKeyHolder.GetInt(369860)
                    While rowPos < DRowArray.Length
                        drDALEach = DRowArray(rowPos)
                        Dim targetCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                        Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369864) - 1) {}
                        setArgs(App.ManifestKeyHolder.GetInt(369868)) = App.ManifestKeyHolder.GetInt(369872)
                        Dim setValues As Object() = setArgs
                        Dim valuePos As Integer = App.ManifestKeyHolder.GetInt(369876)
                        Dim sourceCells As Object = App.NodeAccessor.GetCells(tncnodemain)
                        Dim getArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369880) - 1) {}
                        getArgs(App.ManifestKeyHolder.GetInt(369884)) = App.ManifestKeyHolder.GetInt(369888)
                        ' Each matching row's amount is added to a cell. The cell addressed by
                        ' getArgs is read and converted to Double, the row's amount is added, and
                        ' the sum is written to the cell addressed by setArgs. When both address
                        ' the same cell, amounts of 40 and 2.5 added to a cell holding 0 leave it
                        ' at 42.5.
                        setValues(valuePos) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(sourceCells, getArgs, Nothing))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drDALEach, App.ManifestDataHolder.GetString2(21383))))
                        App.LateIndexSetter.InvokeSet(targetCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(369892) <> 0, App.ManifestKeyHolder.GetInt(369896) <> 0)
                        rowPos = rowPos + App.ManifestKeyHolder.GetInt(369900)
                    End While

                    ' The second pass repeats the same filter with AppSettings.Current in place of
                    ' AppSettings.Original. It adds into the cell addressed by its own argument
                    ' arrays.
                    Dim dALdpl2 As DataTable = App.TableAccess.Fetch(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestKeyHolder.GetInt(369904))
                    Dim filterValues2 As String() = New String(App.ManifestKeyHolder.GetInt(369908) - 1) {}
                    filterValues2(App.ManifestKeyHolder.GetInt(369912)) = App.ManifestDataHolder.GetString2(12716)
                    filterValues2(App.ManifestKeyHolder.GetInt(369916)) = App.SessionState.ToStr(nodenodename)
                    filterValues2(App.ManifestKeyHolder.GetInt(369920)) = App.ManifestDataHolder.GetString2(360075)
                    filterValues2(App.ManifestKeyHolder.GetInt(369924)) = App.SessionState.ToStr(_currentFileName)
                    filterValues2(App.ManifestKeyHolder.GetInt(369928)) = App.ManifestDataHolder.GetString2(21329)
                    filterValues2(App.ManifestKeyHolder.GetInt(369932)) = App.AppSettings.Current
                    Dim DRowArray2 As DataRow() = App.RowSelector2.Select(dALdpl2, App.ArrayJoiner.JoinValues(filterValues2))
                    Dim rowPos2 As Integer = App.ManifestKeyHolder.GetInt(369936)
                    While rowPos2 < DRowArray2.Length
                        Dim drDALEach2 As DataRow = DRowArray2(rowPos2)
                        Dim targetCells2 As Object = App.NodeAccessor.GetCells(tncnodemain)
                        Dim setArgs2 As Object() = New Object(App.ManifestKeyHolder.GetInt(369940) - 1) {}
                        setArgs2(App.ManifestKeyHolder.GetInt(369944)) = App.ManifestKeyHolder.GetInt(369948)
                        Dim setValues2 As Object() = setArgs2
                        Dim valuePos2 As Integer = App.ManifestKeyHolder.GetInt(369952)
                        Dim sourceCells2 As Object = App.NodeAccessor.GetCells(tncnodemain)
                        Dim getArgs2 As Object() = New Object(App.ManifestKeyHolder.GetInt(369956) - 1) {}
                        getArgs2(App.ManifestKeyHolder.GetInt(369960)) = App.ManifestKeyHolder.GetInt(369964)
                        ' The same read, add and write step as above. No matching rows leaves the
                        ' cell as the earlier steps set it.
                        setValues2(valuePos2) = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(sourceCells2, getArgs2, Nothing))) + App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drDALEach2, App.ManifestDataHolder.GetString2(21383))))
                        App.LateIndexSetter.InvokeSet(targetCells2, setArgs2, Nothing, App.ManifestKeyHolder.GetInt(369968) <> 0, App.ManifestKeyHolder.GetInt(369972) <> 0)
                        rowPos2 = rowPos2 + App.ManifestKeyHolder.GetInt(369976)
                    End While

                    ' If this normalized row field does not contain a manifest substring,
                    ' ChildNodeAdder receives the node's default cell style and a default from
                    ' NodeStyleColorProvider. Otherwise the node is appended to NodeList, which
                    ' each build starts empty.
                    If Not App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr2, App.ManifestDataHolder.GetString2(79519)))))), App.ManifestDataHolder.GetString2(129509)) Then
                        App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(tncnodemain), App.NodeStyleColorProvider.CreateDefault())
                    Else
                        Dim index As Integer = App.ListIndexer.AddItem(NodeList, tncnodemain)
                    End If
                Catch er As Exception
                    ' A failure while adding amounts or styling is logged, and it does not stop
                    ' the recursion into this child's own children.
                    App.ErrorLogger.LogException(er)
                    App.ErrorHandler.Recover()
                End Try

                ' Recursion always passes an empty nodename, so only the outermost call can use
                ' the seven-piece filter. Deeper levels match children by the two key values of
                ' their parent row.
                AddChildNodes(dr2, tncnodemain, dt, "")
            Catch er As Exception
                ' A failure anywhere for this child, including its subtree, is logged, and the
                ' loop moves on to the next sibling.
                App.ErrorLogger.LogException(er)
                App.ErrorHandler.Recover()
            End Try
            ' rowIndex advances by a manifest step. Siblings are handled in the order the sorted
            ' selection returned them.
            rowIndex = rowIndex + App.ManifestKeyHolder.GetInt(369980)
        End While
    End Sub

#End Region
#End Region

End Class
