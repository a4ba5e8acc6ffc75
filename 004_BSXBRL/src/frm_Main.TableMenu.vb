' Builds the form's table menus from role and table data fetched through _remoteServer, colours
' their items to show which tables hold data, and opens a spread-sheet form when a table item is
' clicked. FillTablemenu is the entry point: it resets ds_AllTables, initialises the connection,
' loads the search dataset and one extra decompressed table, picks role rows by display name, and
' places each distinct role under a parent item in TableMenu through AddTableItems or
' AddRoleSubMenuItem. It then hands TableMenu and ExTables to FlowDiagram21 or FlowDiagram1
' depending on ReportKind. AddTableMenuItems and AddTableItems create the leaf items and name them
' so that SetMenuColr1 and SetMenuColr can later find them by name and highlight them and their
' parents. The field ds_AllTables and the two top-level menus are the state all these methods
' share, so FillTablemenu must run before the colouring methods can find anything.
Imports WeifenLuo.WinFormsUI.Docking

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole table menu; it is meant to be called again whenever the connection or
    ''' report kind changes, since it clears the old items and replaces ds_AllTables.
    ''' </summary>
    Public Sub FillTablemenu()
        ' BeginTrace is paired with EndTrace at the end of the method; failures inside the Try are
        ' caught so the trace is closed, but an exception raised before the Try would leave it
        ' open.
        AppHelpers.SessionState.BeginTrace(AppHelpers.EnumLookup.GetInt(184792), AppHelpers.EnumLookup.GetInt(184796))
        ' ds_AllTables is replaced here, so tables from an earlier call are dropped before the
        ' table-count check below decides whether to reload from the server.
        ds_AllTables = AppHelpers.DataSetFactory.Create()
        AppHelpers.SessionState.ShowError(AppHelpers.ManifestDataHolder.GetString2(311163))
        ' Tests ReportKind against two fixed values with Or, so both comparisons always run; the
        ' same two-way test is repeated near the end of the method and the two must be kept in
        ' step.
        If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21567), AppHelpers.EnumLookup.GetInt(184800) <> 0) = AppHelpers.EnumLookup.GetInt(184804) Or AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21578), AppHelpers.EnumLookup.GetInt(184808) <> 0) = AppHelpers.EnumLookup.GetInt(184812) Then
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(309339), AppHelpers.EnumLookup.GetInt(184816), AppHelpers.EnumLookup.GetInt(184820))
            ' Each menu item gets its visibility from its own lookup entry, and the other branch
            ' uses different entries, so what is shown for each report kind is set by those
            ' entries rather than by literals.
            AppHelpers.MenuItemStateSetter.SetVisible(ExTables, AppHelpers.EnumLookup.GetInt(184824) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(DetailsOfDirectorsToolStripMenuItem, AppHelpers.EnumLookup.GetInt(184828) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(DetailsOfShareCapitalToolStripMenuItem1, AppHelpers.EnumLookup.GetInt(184832) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(FixedAssetsToolStripMenuItem, AppHelpers.EnumLookup.GetInt(184836) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(ToolStripMenuItem3, AppHelpers.EnumLookup.GetInt(184840) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(DirectorsReportToolStripMenuItem, AppHelpers.EnumLookup.GetInt(184844) <> 0)
            ' FillExplicitTables runs only for the matched report kinds and before TableMenu is
            ' cleared, so it cannot rely on any TableMenu item built later in this method.
            FillExplicitTables()
        Else
            ' For every other report kind the same six items get their visibility from a second
            ' set of lookup entries and no explicit tables are filled.
            AppHelpers.MenuItemStateSetter.SetVisible(ExTables, AppHelpers.EnumLookup.GetInt(184848) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(DetailsOfDirectorsToolStripMenuItem, AppHelpers.EnumLookup.GetInt(184852) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(DetailsOfShareCapitalToolStripMenuItem1, AppHelpers.EnumLookup.GetInt(184856) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(FixedAssetsToolStripMenuItem, AppHelpers.EnumLookup.GetInt(184860) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(DirectorsReportToolStripMenuItem, AppHelpers.EnumLookup.GetInt(184864) <> 0)
            AppHelpers.MenuItemStateSetter.SetVisible(ToolStripMenuItem3, AppHelpers.EnumLookup.GetInt(184868) <> 0)
        End If
        ' Clearing TableMenu's dropdown makes a repeated call rebuild rather than append; the
        ' later lookups by parent name depend on each parent appearing only once.
        AppHelpers.MenuClearUtil.Clear(AppHelpers.DropDownItemsAccessor.GetItems(TableMenu))
        Dim CMD As ToolStripMenuItem = AppHelpers.MenuItemFactory.Create()
        ' ctr counts the roles placed through AddRoleSubMenuItem; it starts from a lookup value
        ' and is not read again in this method.
        Dim ctr As Integer = AppHelpers.EnumLookup.GetInt(184872)
        Dim dt As DataTable

        Try
            ' The connection must be initialised before any of the data calls below; its string is
            ' built from the configured connection string, a fixed fragment, the boxed company
            ' name and a closing fragment.
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.Build(AppHelpers.AppSettings.ConnectionString, AppHelpers.ManifestDataHolder.GetString2(90135), AppHelpers.IndexBoxer.Box(AppHelpers.AppSettings.CompanyName2), AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(184876))
            ' The server search dataset is fetched only when ds_AllTables has no tables, so a
            ' dataset returned with tables by the factory above is kept as it is.
            If AppHelpers.RowCounter.Count(AppHelpers.DataSetAccessor.GetTables(ds_AllTables)) = 0 Then
                ds_AllTables = _remoteServer.GetSearchDataset(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionStatus)
            End If
            ' LoadRoleTables runs after the search dataset is in place and before the extra table
            ' is appended to it.
            LoadRoleTables()

            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(309339), AppHelpers.EnumLookup.GetInt(184880), AppHelpers.EnumLookup.GetInt(184884))

            ' The server returns this table as a compressed byte array; DecompressDataTable
            ' rebuilds a DataTable from it, with temp passed as its second argument.
            Dim b() As Byte = _remoteServer.GetDataTableNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(311194), AppHelpers.AppSettings.ConnectionStatus)
            Dim temp As Integer = AppHelpers.EnumLookup.GetInt(184888)
            dt = WebControlCS.DataSetCodec.DecompressDataTable(b, temp)

            ' The name set here is the table name AddTableItems selects from to decide whether an
            ' item is highlighted, so both must use the same string.
            AppHelpers.DataTableNameSetter.Tag(dt, AppHelpers.ManifestDataHolder.GetString2(75915))
            AppHelpers.TableAdder.Add(AppHelpers.DataSetAccessor.GetTables(ds_AllTables), AppHelpers.DataTableDuplicator.Collect(dt))
            AppHelpers.SessionState.ToStr(AppHelpers.ManifestDataHolder.GetString2(309339), AppHelpers.EnumLookup.GetInt(184892), AppHelpers.EnumLookup.GetInt(184896))
            AppHelpers.SessionState.ShowError(AppHelpers.ManifestDataHolder.GetString2(311273))
            Dim selectedroles As ArrayList = AppHelpers.ListFactory.CreateStyle()
            ' Role rows come from a table addressed by index, filtered by a fixed expression; the
            ' same filter is reused for the DataView built after the loop.
            Dim rows_roles() As DataRow = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ds_AllTables), AppHelpers.EnumLookup.GetInt(184900)), AppHelpers.ManifestDataHolder.GetString2(311312))

            For i As Integer = AppHelpers.EnumLookup.GetInt(184904) To rows_roles.Length - 1 Step AppHelpers.EnumLookup.GetInt(184912)
                Dim rr As DataRow = rows_roles(i)
                ' rn is the display name of the cleaned role id; the pattern tests below work on
                ' this display name, not on the raw id.
                Dim rn As String = AppHelpers.StringConverter.ToText(GetRoleDisplayName(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rr, AppHelpers.ManifestDataHolder.GetString2(28060)))))

                ' When the normalized footer text equals a fixed value only roles whose display
                ' name contains one pattern are kept; otherwise a role is kept if its name
                ' contains any of the listed patterns. VB's Or evaluates every operand, so all
                ' Matches calls run for each row even after a hit.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.AppSettings.FooterText), AppHelpers.ManifestDataHolder.GetString2(12435), AppHelpers.EnumLookup.GetInt(184908) <> 0) = 0 Then
                    If AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(309599))) Then
                        AppHelpers.ListIndexer.Add(selectedroles, rr)
                    End If
                ElseIf AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(309682))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(309848))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(309947))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(310008))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(310111))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(310196))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(310257))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(309947))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(310324))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(310441))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(310482))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(310561))) Or
                    AppHelpers.StringContains.Matches(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(rn)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(311353))) Then
                    ' The If adds the row once, however many of the patterns it contains.
                    AppHelpers.ListIndexer.Add(selectedroles, rr)
                End If
            Next
            ' Each kept role row is imported into another table of ds_AllTables, addressed by
            ' index; this is the table the DataView below reads from.
            For Each crRow As DataRow In selectedroles
                AppHelpers.DataRowImporter.Import(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ds_AllTables), AppHelpers.EnumLookup.GetInt(184916))), crRow)
            Next
            ' The view uses the same filter as the role selection, a fixed sort column and a
            ' lookup option, so rows come out in that column's order.
            Dim view As DataView = AppHelpers.DataViewFactory.CreateView(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ds_AllTables), AppHelpers.EnumLookup.GetInt(184920)), AppHelpers.ManifestDataHolder.GetString2(311312), AppHelpers.ManifestDataHolder.GetString2(149393), AppHelpers.EnumLookup.GetInt(184924))
            Dim distinctFlag As Integer = AppHelpers.EnumLookup.GetInt(184928)
            ' columnNames is sized from a lookup and filled with the role id column and the column
            ' later read as bb; ToTable projects the view onto those two columns, and with the
            ' distinct flag set a role imported several times yields one row per id and entity
            ' pair.
            Dim columnNames(AppHelpers.EnumLookup.GetInt(184932) - 1) As String
            columnNames(AppHelpers.EnumLookup.GetInt(184936)) = AppHelpers.ManifestDataHolder.GetString2(28060)
            columnNames(AppHelpers.EnumLookup.GetInt(184940)) = AppHelpers.ManifestDataHolder.GetString2(145066)
            Dim dtr As DataTable = AppHelpers.ViewTableBuilder.ToTable(view, distinctFlag <> 0, columnNames)

            AppHelpers.SessionState.ShowError(AppHelpers.ManifestDataHolder.GetString2(311448))
            ' An empty filter string selects every row of dtr.
            Dim rows() As DataRow = AppHelpers.RowSelector2.Select(dtr, "")
            For ar As Integer = AppHelpers.EnumLookup.GetInt(184944) To rows.Length - 1 Step AppHelpers.EnumLookup.GetInt(184980)
                Dim r As DataRow = rows(ar)
                ' rid is the role id and bb the second projected column, used below to pick a
                ' parent menu by entity type.
                Dim rid As String = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(r, AppHelpers.ManifestDataHolder.GetString2(28060)))
                Dim bb As String = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(r, AppHelpers.ManifestDataHolder.GetString2(145066)))
                Dim AddTo As String = ""
                Dim roleParentLevel1 As ToolStripMenuItem

                ' For one report kind every role skips the entity mapping and gets its table items
                ' under a parent derived from its display name.
                If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(75928), AppHelpers.EnumLookup.GetInt(184948) <> 0) = 0 Then
                    AddTo = AppHelpers.StringConverter.ToText(GetRoleDisplayName(rid))
                    ' The parent text is the part of the display name starting at the separator's
                    ' index plus a fixed offset; for example, a separator found at index 6 makes
                    ' the slice start at 6 plus that offset.
                    AddTo = AppHelpers.StringConverter2.AsString(AppHelpers.StringSlicer.Substring(AddTo, AppHelpers.IndexFinder.IndexOf(AddTo, AppHelpers.ManifestDataHolder.GetString2(26361)) + AppHelpers.EnumLookup.GetInt(184952)))
                    ' The parent is located in TableMenu by its text and then renamed to a fixed
                    ' prefix plus that text, which is the name the lookup by name in the other
                    ' branch uses.
                    roleParentLevel1 = AppHelpers.MenuItemFindUtil.Find(AppHelpers.DropDownItemsAccessor.GetItems(TableMenu), AddTo)
                    AppHelpers.ItemNameSetter.SetName(roleParentLevel1, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(311043), AddTo))
                    AddTableItems(roleParentLevel1, rid, ds_AllTables)
                Else
                    'change in the table menu based on the entity type
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(bb), AppHelpers.StringConverter2.ToPattern(AppHelpers.ManifestDataHolder.GetString2(310677)), AppHelpers.EnumLookup.GetInt(184956) <> 0) = 0 Then
                        AddTo = AppHelpers.ManifestDataHolder.GetString2(310728)
                    ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(bb), AppHelpers.StringConverter2.ToPattern(AppHelpers.ManifestDataHolder.GetString2(218516)), AppHelpers.EnumLookup.GetInt(184960) <> 0) = 0 Then
                        AddTo = AppHelpers.ManifestDataHolder.GetString2(310781)
                    ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(bb), AppHelpers.StringConverter2.ToPattern(AppHelpers.ManifestDataHolder.GetString2(310824)), AppHelpers.EnumLookup.GetInt(184964) <> 0) = 0 Then
                        AddTo = AppHelpers.ManifestDataHolder.GetString2(310881)
                    ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(bb), AppHelpers.StringConverter2.ToPattern(AppHelpers.ManifestDataHolder.GetString2(310954)), AppHelpers.EnumLookup.GetInt(184968) <> 0) = 0 Then
                        AddTo = AppHelpers.ManifestDataHolder.GetString2(310954)
                    Else
                        ' Entity values matching none of the patterns fall back to the
                        ' display-name placement of the first branch; Continue For skips
                        ' AddRoleSubMenuItem and the ctr increment for these roles.
                        AddTo = AppHelpers.StringConverter.ToText(GetRoleDisplayName(rid))
                        AddTo = AppHelpers.StringConverter2.AsString(AppHelpers.StringSlicer.Substring(AddTo, AppHelpers.IndexFinder.IndexOf(AddTo, AppHelpers.ManifestDataHolder.GetString2(26361)) + AppHelpers.EnumLookup.GetInt(184972)))
                        roleParentLevel1 = AppHelpers.MenuItemFindUtil.Find(AppHelpers.DropDownItemsAccessor.GetItems(TableMenu), AddTo)
                        AppHelpers.ItemNameSetter.SetName(roleParentLevel1, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(311043), AddTo))
                        AddTableItems(roleParentLevel1, rid, ds_AllTables)
                        Continue For
                    End If
                    ' Looking up by the built name first finds a parent already renamed in an
                    ' earlier iteration, so roles with the same entity type share one parent; only
                    ' when none exists is it found by text and renamed.
                    roleParentLevel1 = AppHelpers.NamedItemFinder.FindByName(AppHelpers.DropDownItemsAccessor.GetItems(TableMenu), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(311043), AddTo))
                    If roleParentLevel1 Is Nothing Then
                        roleParentLevel1 = AppHelpers.MenuItemFindUtil.Find(AppHelpers.DropDownItemsAccessor.GetItems(TableMenu), AddTo)
                        AppHelpers.ItemNameSetter.SetName(roleParentLevel1, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(311043), AddTo))
                    End If
                    ' The role is added beneath the chosen parent by AddRoleSubMenuItem, and ctr
                    ' counts roles placed this way.
                    AddRoleSubMenuItem(rid, roleParentLevel1)
                    ctr = ctr + AppHelpers.EnumLookup.GetInt(184976)
                End If
            Next

            ' The same ReportKind test as at the start: these kinds fill both TableMenu and
            ' ExTables through FlowDiagram21, all other kinds fill only TableMenu through
            ' FlowDiagram1.
            If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21567), AppHelpers.EnumLookup.GetInt(184984) <> 0) = AppHelpers.EnumLookup.GetInt(184988) Or AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21578), AppHelpers.EnumLookup.GetInt(184992) <> 0) = AppHelpers.EnumLookup.GetInt(184996) Then
                FlowDiagram21.FillTbleMenu(TableMenu)
                FlowDiagram21.FillExplicitTbleMenu(ExTables)

                ' FillDirTbleMenu, FillAudTbleMenu and FillSCTbleMenu are each called twice, once
                ' for a named item under ExTables and once for a named item under TableMenu, each
                ' with its own lookup flag; the item found by name is passed on as an Object.
                Dim item1 As Object = AppHelpers.NamedItemFinder.FindByName(AppHelpers.DropDownItemsAccessor.GetItems(ExTables), AppHelpers.ManifestDataHolder.GetString2(311505))
                FlowDiagram21.FillDirTbleMenu(item1, AppHelpers.EnumLookup.GetInt(185000) <> 0)

                item1 = AppHelpers.NamedItemFinder.FindByName(AppHelpers.DropDownItemsAccessor.GetItems(TableMenu), AppHelpers.ManifestDataHolder.GetString2(311584))
                FlowDiagram21.FillDirTbleMenu(item1, AppHelpers.EnumLookup.GetInt(185004) <> 0)

                item1 = AppHelpers.NamedItemFinder.FindByName(AppHelpers.DropDownItemsAccessor.GetItems(ExTables), AppHelpers.ManifestDataHolder.GetString2(311657))
                FlowDiagram21.FillAudTbleMenu(item1, AppHelpers.EnumLookup.GetInt(185008) <> 0)

                item1 = AppHelpers.NamedItemFinder.FindByName(AppHelpers.DropDownItemsAccessor.GetItems(TableMenu), AppHelpers.ManifestDataHolder.GetString2(311734))
                FlowDiagram21.FillAudTbleMenu(item1, AppHelpers.EnumLookup.GetInt(185012) <> 0)

                item1 = AppHelpers.NamedItemFinder.FindByName(AppHelpers.DropDownItemsAccessor.GetItems(ExTables), AppHelpers.ManifestDataHolder.GetString2(311805))
                FlowDiagram21.FillSCTbleMenu(item1, AppHelpers.EnumLookup.GetInt(185016) <> 0)

                item1 = AppHelpers.NamedItemFinder.FindByName(AppHelpers.DropDownItemsAccessor.GetItems(TableMenu), AppHelpers.ManifestDataHolder.GetString2(311880))
                FlowDiagram21.FillSCTbleMenu(item1, AppHelpers.EnumLookup.GetInt(185020) <> 0)
            Else
                FlowDiagram1.FillTbleMenu(TableMenu)
            End If

        Catch ex As Exception

            ' Any exception in loading or building is shown through ShowError as a prefix plus the
            ' formatted message; items added before the failure stay in the menu, so it can be
            ' left partly built.
            AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(311949), AppHelpers.ExceptionFormatter.FormatMessage(ex)))

        End Try
        ' Reached after both success and a caught exception, closing the trace opened at the
        ' start.
        AppHelpers.SessionState.EndTrace()
    End Sub

    ''' <summary>
    ''' Adds one item to e for each table row linked to role f, handled by ExTable_Click. Each item
    ''' is named with one column, a separator and the display column, so SetMenuColr1 and
    ''' SetMenuColr can match the part before the separator; e is highlighted when any of its tables
    ''' has data.
    ''' </summary>
    Private Sub AddTableMenuItems(ByVal e As ToolStripMenuItem, ByVal f As String, ByVal g As DataSet)
        ' i must hold the dropdown index of the item just added, because the name, tag and colour
        ' calls address the item by index rather than through the returned reference.
        Dim i As Integer = AppHelpers.EnumLookup.GetInt(185024)
        ' Rows come from a named table of g, filtered on a column equal to f with a closing
        ' fragment, and sorted by a fixed column so items appear in that order.
        Dim o() As DataRow = AppHelpers.RowSelector.SelectRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(g), AppHelpers.ManifestDataHolder.GetString2(36402)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13074), f, AppHelpers.ManifestDataHolder.GetString2(311982)), AppHelpers.ManifestDataHolder.GetString2(247760))
        For Each row As DataRow In o
            Dim op As String = ""
            ' op is a suffix added to the item text when the row's column equals a fixed value;
            ' otherwise the text is the bare display column.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(158391)))), AppHelpers.ManifestDataHolder.GetString2(312059), AppHelpers.EnumLookup.GetInt(185032) <> 0) = 0 Then
                op = AppHelpers.ManifestDataHolder.GetString2(12235)
            End If
            ' Rows whose display column equals a fixed key get an item only when the numeric
            ' Current setting is below a constant; otherwise the row is skipped.
            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(312072)), AppHelpers.EnumLookup.GetInt(185036) <> 0) = 0 Then
                If AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Current) < AppHelpers.EnumLookup.GetConstant(185040) Then
                    Dim menuitem As ToolStripItem = AppHelpers.MenuItemAdder.AddItem(AppHelpers.DropDownItemsAccessor.GetItems(e), AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130)), op)), Nothing, New EventHandler(AddressOf ExTable_Click))
                    ' The name is the first column, the separator and the display column joined
                    ' together; the colouring methods slice it up to the separator to compare with
                    ' nme.
                    AppHelpers.ItemNameSetter.SetName(AppHelpers.DropDownItemReader.ItemAt(AppHelpers.DropDownItemsAccessor.GetItems(e), i), AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(75992)), AppHelpers.ManifestDataHolder.GetString2(59025)), AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130)))))
                    ' The tag is a lookup constant, while other rows get a different constant;
                    ' Table_Click compares an item's tag to decide whether to forward to
                    ' ExTable_Click.
                    AppHelpers.DropDownTagSetter.SetTag(AppHelpers.DropDownItemReader.ItemAt(AppHelpers.DropDownItemsAccessor.GetItems(e), i), AppHelpers.EnumLookup.GetInt(185048))
                Else
                    ' Continue For also skips the increment of i; no item was added, so i still
                    ' points at the next free position.
                    Continue For
                End If
            Else
                ' Same item creation as above for all other rows, with no Current check.
                Dim menuitem As ToolStripItem = AppHelpers.MenuItemAdder.AddItem(AppHelpers.DropDownItemsAccessor.GetItems(e), AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130)), op)), Nothing, New EventHandler(AddressOf ExTable_Click))
                AppHelpers.ItemNameSetter.SetName(AppHelpers.DropDownItemReader.ItemAt(AppHelpers.DropDownItemsAccessor.GetItems(e), i), AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(75992)), AppHelpers.ManifestDataHolder.GetString2(59025)), AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130)))))
                AppHelpers.DropDownTagSetter.SetTag(AppHelpers.DropDownItemReader.ItemAt(AppHelpers.DropDownItemsAccessor.GetItems(e), i), AppHelpers.EnumLookup.GetInt(185052))
            End If
            ' The data check is wrapped so that any exception in the lookup or colouring is
            ' swallowed and the loop goes on to the next row with colours as already set.
            Try
                ' A table has data when a named table in g has more rows than a lookup threshold
                ' whose column equals this row's cleaned display value.
                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(g), AppHelpers.ManifestDataHolder.GetString2(75885)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(75898), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130)))), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(185056) Then
                    ' Highlighting spreads upward: the parent e, the item ClickedItemReader
                    ' returns for e unless its tag is one of two fixed values, and the new item
                    ' itself.
                    AppHelpers.MenuItemBackColorSetter.SetBackColor(e, AppHelpers.ColorPalette.Highlight())
                    If AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(e)), AppHelpers.ManifestDataHolder.GetString2(75691), AppHelpers.EnumLookup.GetInt(185060) <> 0) <> AppHelpers.EnumLookup.GetInt(185064) And AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(e)), AppHelpers.ManifestDataHolder.GetString2(8348), AppHelpers.EnumLookup.GetInt(185068) <> 0) <> AppHelpers.EnumLookup.GetInt(185072) Then
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(AppHelpers.ClickedItemReader.GetClickedItem(e), AppHelpers.ColorPalette.Highlight())
                    End If
                    AppHelpers.MenuItemBackColorSetter.SetBackColor(AppHelpers.DropDownItemReader.ItemAt(AppHelpers.DropDownItemsAccessor.GetItems(e), i), AppHelpers.ColorPalette.Highlight())
                End If
            Catch ex As Exception
            End Try

            ' Only reached after an item was added, keeping i equal to that item's index.
            i = i + AppHelpers.EnumLookup.GetInt(185076)
        Next
    End Sub
    ''' <summary>
    ''' Works like AddTableMenuItems but for role items: no text suffix and no Current check, the
    ''' name is a single column, the tag comes from a row column, clicks go to Table_Click, and data
    ''' is checked against the table appended in FillTablemenu.
    ''' </summary>
    Private Sub AddTableItems(ByVal e As ToolStripMenuItem, ByVal f As String, ByVal g As DataSet)
        Dim i As Integer = AppHelpers.EnumLookup.GetInt(185084)
        ' Same source table and sort as AddTableMenuItems, but with a different closing fragment
        ' in the filter.
        Dim o() As DataRow = AppHelpers.RowSelector.SelectRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(g), AppHelpers.ManifestDataHolder.GetString2(36402)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13074), f, AppHelpers.ManifestDataHolder.GetString2(312310)), AppHelpers.ManifestDataHolder.GetString2(247760))
        For Each row As DataRow In o
            ' Every selected row adds an item here, so i advances once per row and stays aligned
            ' with the dropdown.
            Dim menuitem As ToolStripItem = AppHelpers.MenuItemAdder.AddItem(AppHelpers.DropDownItemsAccessor.GetItems(e), AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130))), Nothing, New EventHandler(AddressOf Table_Click))
            ' The name is only the column value; Table_Click parses it as a number, and
            ' SetMenuColr compares it whole with nme.
            AppHelpers.ItemNameSetter.SetName(AppHelpers.DropDownItemReader.ItemAt(AppHelpers.DropDownItemsAccessor.GetItems(e), i), AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(75992))))
            ' The row's column value becomes the tag; Table_Click upper-cases it to choose between
            ' ExTable_Click and opening the spread-sheet form.
            AppHelpers.DropDownTagSetter.SetTag(AppHelpers.DropDownItemReader.ItemAt(AppHelpers.DropDownItemsAccessor.GetItems(e), i), AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(158391)))
            Try
                ' Checks the table appended in FillTablemenu for rows whose column matches this
                ' row's display value; any exception is swallowed by the surrounding Try.
                If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(g), AppHelpers.ManifestDataHolder.GetString2(75915)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(13074), AppHelpers.SessionState.ToStr(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(21130)))), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(185092) Then
                    AppHelpers.MenuItemBackColorSetter.SetBackColor(e, AppHelpers.ColorPalette.Highlight())
                    If AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(e)), AppHelpers.ManifestDataHolder.GetString2(75691), AppHelpers.EnumLookup.GetInt(185096) <> 0) <> AppHelpers.EnumLookup.GetInt(185100) And AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(e)), AppHelpers.ManifestDataHolder.GetString2(8348), AppHelpers.EnumLookup.GetInt(185104) <> 0) <> AppHelpers.EnumLookup.GetInt(185108) Then
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(AppHelpers.ClickedItemReader.GetClickedItem(e), AppHelpers.ColorPalette.Highlight())
                    End If
                    AppHelpers.MenuItemBackColorSetter.SetBackColor(AppHelpers.DropDownItemReader.ItemAt(AppHelpers.DropDownItemsAccessor.GetItems(e), i), AppHelpers.ColorPalette.Highlight())
                End If
            Catch ex As Exception
            End Try
            i = i + AppHelpers.EnumLookup.GetInt(185112)
        Next
    End Sub
    ''' <summary>
    ''' Sets the colour of the item named nme and tells the caller whether to highlight the menu
    ''' that holds it. With menu given it searches that menu recursively; without it, it searches
    ''' ExTables and then TableMenu from the top.
    ''' </summary>
    Public Function SetMenuColr1(ByVal nme As String, ByVal hasData As Boolean, Optional ByVal menu As ToolStripMenuItem = Nothing) As Boolean
        If Not menu Is Nothing Then
            ' AllItems counts children that are highlighted leaves or submenus whose recursive
            ' call returned True; it decides this menu's own colour after the loop.
            Dim AllItems As Integer = AppHelpers.EnumLookup.GetInt(185120)
            For Each t As ToolStripMenuItem In AppHelpers.DropDownItemsAccessor.GetItems(menu)
                ' Names and nme are both passed through NumberConverter.Format before comparison,
                ' so this branch matches the formatted values rather than raw text.
                If AppHelpers.NumberConverter.Format(AppHelpers.ItemNameReader.GetName(t)) = AppHelpers.NumberConverter.Format(nme) Then
                    ' A match with data is highlighted and returns at once; a match without data
                    ' is reset to the normal colour and the scan goes on.
                    If hasData Then
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
                        Return AppHelpers.EnumLookup.GetInt(185124) <> 0
                    Else
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorProvider.Normal())
                    End If
                ElseIf AppHelpers.MenuItemCountUtil.Count(AppHelpers.DropDownItemsAccessor.GetItems(t)) = AppHelpers.EnumLookup.GetInt(185128) And AppHelpers.ObjectEqualityChecker.ColorEquals(AppHelpers.MenuItemBackColorReader.GetColor(t), AppHelpers.ColorPalette.Highlight()) Then
                    AllItems = AllItems + AppHelpers.EnumLookup.GetInt(185132)
                ElseIf AppHelpers.MenuItemCountUtil.Count(AppHelpers.DropDownItemsAccessor.GetItems(t)) > AppHelpers.EnumLookup.GetInt(185136) Then
                    If SetMenuColr1(nme, hasData, t) Then
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
                        AllItems = AllItems + AppHelpers.EnumLookup.GetInt(185140)
                    End If
                End If
            Next
            ' A menu whose tag equals that of ExTables or TableMenu is treated as top level and
            ' set to the normal colour, whatever AllItems holds.
            If AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(menu), AppHelpers.ControlTagReader.ReadTag(ExTables), AppHelpers.EnumLookup.GetInt(185144) <> 0) = AppHelpers.EnumLookup.GetInt(185148) Or AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(menu), AppHelpers.ControlTagReader.ReadTag(TableMenu), AppHelpers.EnumLookup.GetInt(185152) <> 0) = AppHelpers.EnumLookup.GetInt(185156) Then
                AppHelpers.MenuItemBackColorSetter.SetBackColor(menu, AppHelpers.ColorProvider.Normal())
                Return AppHelpers.EnumLookup.GetInt(185160) <> 0
            Else
                ' Any other submenu is highlighted when AllItems exceeds a lookup threshold and
                ' reset otherwise; its return value is what the recursive caller reads.
                If AllItems > AppHelpers.EnumLookup.GetInt(185164) Then
                    AppHelpers.MenuItemBackColorSetter.SetBackColor(menu, AppHelpers.ColorPalette.Highlight())
                    Return AppHelpers.EnumLookup.GetInt(185168) <> 0
                Else
                    AppHelpers.MenuItemBackColorSetter.SetBackColor(menu, AppHelpers.ColorProvider.Normal())
                    Return AppHelpers.EnumLookup.GetInt(185172) <> 0
                End If
            End If
        Else
            ' Top-level search of ExTables: each item's name is cut from a lookup start up to the
            ' separator and compared with nme.
            For Each t As ToolStripMenuItem In AppHelpers.DropDownItemsAccessor.GetItems(ExTables)
                If AppHelpers.StringComparer.CompareString(AppHelpers.SubstringExtractor.Slice(AppHelpers.ItemNameReader.GetName(t), AppHelpers.EnumLookup.GetInt(185176), AppHelpers.IndexFinder.IndexOf(AppHelpers.ItemNameReader.GetName(t), AppHelpers.ManifestDataHolder.GetString2(59025))), nme, AppHelpers.EnumLookup.GetInt(185180) <> 0) = 0 Then
                    If hasData Then
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
                        Return AppHelpers.EnumLookup.GetInt(185184) <> 0
                    Else
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorProvider.Normal())
                    End If
                ElseIf AppHelpers.MenuItemCountUtil.Count(AppHelpers.DropDownItemsAccessor.GetItems(t)) = AppHelpers.EnumLookup.GetInt(185188) And AppHelpers.ObjectEqualityChecker.ColorEquals(AppHelpers.MenuItemBackColorReader.GetColor(t), AppHelpers.ColorPalette.Highlight()) Then
                    Return AppHelpers.EnumLookup.GetInt(185192) <> 0
                End If
                ' Each top-level item is also searched recursively; a True result highlights it
                ' and stops the whole search.
                If SetMenuColr1(nme, hasData, t) Then
                    AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
                    Return AppHelpers.EnumLookup.GetInt(185196) <> 0
                End If
            Next
            ' TableMenu items match on either the part before the separator or the whole name,
            ' covering both naming schemes. If neither loop returns, the function ends without a
            ' Return and VB yields False.
            For Each t As ToolStripMenuItem In AppHelpers.DropDownItemsAccessor.GetItems(TableMenu)
                If AppHelpers.StringComparer.CompareString(AppHelpers.SubstringExtractor.Slice(AppHelpers.ItemNameReader.GetName(t), AppHelpers.EnumLookup.GetInt(185200), AppHelpers.IndexFinder.IndexOf(AppHelpers.ItemNameReader.GetName(t), AppHelpers.ManifestDataHolder.GetString2(59025))), nme, AppHelpers.EnumLookup.GetInt(185204) <> 0) = AppHelpers.EnumLookup.GetInt(185208) Or AppHelpers.StringComparer.CompareString(AppHelpers.ItemNameReader.GetName(t), nme, AppHelpers.EnumLookup.GetInt(185212) <> 0) = AppHelpers.EnumLookup.GetInt(185216) Then
                    If hasData Then
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
                        Return AppHelpers.EnumLookup.GetInt(185220) <> 0
                    Else
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorProvider.Normal())
                    End If
                ElseIf AppHelpers.MenuItemCountUtil.Count(AppHelpers.DropDownItemsAccessor.GetItems(t)) = AppHelpers.EnumLookup.GetInt(185224) And AppHelpers.ObjectEqualityChecker.ColorEquals(AppHelpers.MenuItemBackColorReader.GetColor(t), AppHelpers.ColorPalette.Highlight()) Then
                    Return AppHelpers.EnumLookup.GetInt(185228) <> 0
                End If
                If SetMenuColr1(nme, hasData, t) Then
                    AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
                    Return AppHelpers.EnumLookup.GetInt(185232) <> 0
                End If
            Next
        End If
    End Function
    'Set the Dropdown color for the top level table menu
    Public Sub SetMenuColr(ByVal nme As String, ByVal hasData As Boolean)
        ' dsp marks whether any child of the current top-level item is highlighted.
        Dim dsp As Boolean = AppHelpers.EnumLookup.GetInt(185236) <> 0
        ' ExTables is walked three levels deep (t, a, bm) and TableMenu two (t, a), matching the
        ' depth at which each menu's named items are added.
        For Each t As ToolStripMenuItem In AppHelpers.DropDownItemsAccessor.GetItems(ExTables)
            ' dsp is reset for each top-level item so a highlighted child of one item does not
            ' carry over to the next.
            dsp = AppHelpers.EnumLookup.GetInt(185240) <> 0
            For Each a As ToolStripMenuItem In AppHelpers.DropDownItemsAccessor.GetItems(t)
                ' Compares the name part before the separator with nme; a hit with data highlights
                ' the item, its parent and the clicked item of t (unless its tag is one of two
                ' fixed values), then exits, so only the first match is coloured.
                If AppHelpers.StringComparer.CompareString(AppHelpers.SubstringExtractor.Slice(AppHelpers.ItemNameReader.GetName(a), AppHelpers.EnumLookup.GetInt(185244), AppHelpers.IndexFinder.IndexOf(AppHelpers.ItemNameReader.GetName(a), AppHelpers.ManifestDataHolder.GetString2(59025))), nme, AppHelpers.EnumLookup.GetInt(185248) <> 0) = 0 Then
                    If hasData Then
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(a, AppHelpers.ColorPalette.Highlight())
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
                        If AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(t)), AppHelpers.ManifestDataHolder.GetString2(75691), AppHelpers.EnumLookup.GetInt(185252) <> 0) <> AppHelpers.EnumLookup.GetInt(185256) And AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(t)), AppHelpers.ManifestDataHolder.GetString2(8348), AppHelpers.EnumLookup.GetInt(185260) <> 0) <> AppHelpers.EnumLookup.GetInt(185264) Then
                            AppHelpers.MenuItemBackColorSetter.SetBackColor(AppHelpers.ClickedItemReader.GetClickedItem(t), AppHelpers.ColorPalette.Highlight())
                        End If
                        Exit Sub
                    Else
                        ' A match without data is reset to the normal colour and the scan
                        ' continues.
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(a, AppHelpers.ColorProvider.Normal())
                    End If
                End If
                ' Third-level items use the same name slicing; a hit with data highlights bm, a
                ' and t before exiting.
                For Each bm As ToolStripItem In AppHelpers.DropDownItemsAccessor.GetItems(a)
                    If AppHelpers.StringComparer.CompareString(AppHelpers.SubstringExtractor.Slice(AppHelpers.ItemNameReader.GetName(bm), AppHelpers.EnumLookup.GetInt(185268), AppHelpers.IndexFinder.IndexOf(AppHelpers.ItemNameReader.GetName(bm), AppHelpers.ManifestDataHolder.GetString2(59025))), nme, AppHelpers.EnumLookup.GetInt(185272) <> 0) = 0 Then
                        If hasData Then
                            AppHelpers.MenuItemBackColorSetter.SetBackColor(bm, AppHelpers.ColorPalette.Highlight())
                            AppHelpers.MenuItemBackColorSetter.SetBackColor(a, AppHelpers.ColorPalette.Highlight())
                            AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
                            If AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(t)), AppHelpers.ManifestDataHolder.GetString2(75691), AppHelpers.EnumLookup.GetInt(185276) <> 0) <> AppHelpers.EnumLookup.GetInt(185280) And AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(t)), AppHelpers.ManifestDataHolder.GetString2(8348), AppHelpers.EnumLookup.GetInt(185284) <> 0) <> AppHelpers.EnumLookup.GetInt(185288) Then
                                AppHelpers.MenuItemBackColorSetter.SetBackColor(AppHelpers.ClickedItemReader.GetClickedItem(t), AppHelpers.ColorPalette.Highlight())
                            End If
                            Exit Sub
                        Else
                            AppHelpers.MenuItemBackColorSetter.SetBackColor(a, AppHelpers.ColorProvider.Normal())
                        End If
                    End If
                Next
                ' Once a's children are scanned, a highlighted a marks its top-level parent for
                ' highlighting.
                If AppHelpers.ObjectEqualityChecker.ColorEquals(AppHelpers.MenuItemBackColorReader.GetColor(a), AppHelpers.ColorPalette.Highlight()) Then
                    dsp = AppHelpers.EnumLookup.GetInt(185292) <> 0
                End If
            Next
            ' t is only ever set to the highlight colour here; with no highlighted child it keeps
            ' whatever colour it already had.
            If dsp Then
                AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
            End If
        Next
        ' TableMenu children are compared by whole name, matching the single-column names set by
        ' AddTableItems.
        For Each t As ToolStripMenuItem In AppHelpers.DropDownItemsAccessor.GetItems(TableMenu)
            dsp = AppHelpers.EnumLookup.GetInt(185296) <> 0
            For Each a As ToolStripItem In AppHelpers.DropDownItemsAccessor.GetItems(t)
                If AppHelpers.StringComparer.CompareString(AppHelpers.ItemNameReader.GetName(a), nme, AppHelpers.EnumLookup.GetInt(185300) <> 0) = 0 Then
                    If hasData Then
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(a, AppHelpers.ColorPalette.Highlight())
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
                        If AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(t)), AppHelpers.ManifestDataHolder.GetString2(75691), AppHelpers.EnumLookup.GetInt(185304) <> 0) <> AppHelpers.EnumLookup.GetInt(185308) And AppHelpers.StringComparer.CompareString(AppHelpers.ControlTagReader.ReadTag(AppHelpers.ClickedItemReader.GetClickedItem(t)), AppHelpers.ManifestDataHolder.GetString2(8348), AppHelpers.EnumLookup.GetInt(185312) <> 0) <> AppHelpers.EnumLookup.GetInt(185316) Then
                            AppHelpers.MenuItemBackColorSetter.SetBackColor(AppHelpers.ClickedItemReader.GetClickedItem(t), AppHelpers.ColorPalette.Highlight())
                        End If
                        Exit Sub
                    Else
                        AppHelpers.MenuItemBackColorSetter.SetBackColor(a, AppHelpers.ColorProvider.Normal())
                    End If
                End If
                ' Any highlighted child, whether matched on this call or coloured earlier, marks t
                ' for highlighting.
                If AppHelpers.ObjectEqualityChecker.ColorEquals(AppHelpers.MenuItemBackColorReader.GetColor(a), AppHelpers.ColorPalette.Highlight()) Then
                    dsp = AppHelpers.EnumLookup.GetInt(185320) <> 0
                End If
            Next
            If dsp Then
                AppHelpers.MenuItemBackColorSetter.SetBackColor(t, AppHelpers.ColorPalette.Highlight())
            End If
        Next
    End Sub
    ''' <summary>
    ''' Handles clicks on TableMenu and on items added by AddTableItems; it either forwards to
    ''' ExTable_Click or opens a new spread-sheet form for the clicked table.
    ''' </summary>
    Public Sub Table_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TableMenu.Click
        ' All exceptions are swallowed, so a failed open shows no message to the user.
        Try
            ' sender is converted implicitly to ToolStripItem; a sender of any other type throws
            ' and ends up in the outer Catch.
            Dim MenuItem As ToolStripItem = sender
            ' The tag is turned into a key and upper-cased before comparison with a fixed value;
            ' matching items go to ExTable_Click, whose errors are swallowed separately.
            If AppHelpers.StringComparer.CompareString(AppHelpers.UpperCaseConverter.ReadValue(AppHelpers.KeyConverter.ToKey(AppHelpers.MenuItemTagReader.GetTag(MenuItem))), AppHelpers.ManifestDataHolder.GetString2(12224), AppHelpers.EnumLookup.GetInt(185324) <> 0) = 0 Then
                Try
                    ExTable_Click(sender, e)
                Catch ex As Exception
                End Try
            Else
                ' Each click creates a new form instance; an already open form for the same table
                ' is not reused.
                Dim Frm_spreadbalancesheet1 As New Frm_spreadbalancesheet
                AppHelpers.WindowStateSetter.SetWindowState(Frm_spreadbalancesheet1, AppHelpers.EnumLookup.GetInt(185328))

                ' The item name is parsed as a number and truncated by Fix before CInt, so a name
                ' of 12.7 gives 12; the normalized tag, a lookup value and an empty string make up
                ' the remaining arguments.
                Frm_spreadbalancesheet1.AddTables(CInt(Fix(AppHelpers.IntegerConverter.ToNumber(AppHelpers.NumberConverter.Format(AppHelpers.ItemNameReader.GetName(MenuItem))))), AppHelpers.TextConverter.Normalize(AppHelpers.ControlTagReader.ReadTag(MenuItem)), AppHelpers.EnumLookup.GetInt(185332), "")
                ' The form is made an MDI child of this form before Show, so it opens inside it.
                AppHelpers.MdiParentSetter.Bind(Frm_spreadbalancesheet1, Me)
                AppHelpers.FormShower.Show(Frm_spreadbalancesheet1)
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Creates the docking panel on first use only; later calls leave the existing panel, its size
    ''' and its position untouched.
    ''' </summary>
    Public Sub CheckDock()
        If DockManager Is Nothing Then
            DockManager = AppHelpers.DockPanelFactory.CreateDockPanel()
            AppHelpers.AnchorSetter.SetAnchor(DockManager, AppHelpers.EnumLookup.GetInt(185336))
            ' The panel takes the form's width and its height less a lookup margin, measured at
            ' creation time; the anchor set above makes it follow later resizes of its container.
            AppHelpers.SizeSetter.SetSize(DockManager, New Size(AppHelpers.ControlWidth.GetWidth(Me), AppHelpers.ControlHeight.GetHeight(Me) - AppHelpers.EnumLookup.GetInt(185340)))
            AppHelpers.LocationSetter.SetLocation(DockManager, New Point(AppHelpers.EnumLookup.GetInt(185344), AppHelpers.EnumLookup.GetInt(185348)))
            AppHelpers.ControlNameSetter.SetName(DockManager, AppHelpers.ManifestDataHolder.GetString2(75577))
            ' The panel is added to the Controls of FormRegistry.LicenseConfig, not to this form's
            ' own Controls.
            AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetControls(AppHelpers.FormRegistry.LicenseConfig), DockManager)
        End If
    End Sub
End Class
