Imports System.Windows.Forms
Imports AdvancedDataGridView
Imports BSXBRL
Imports Xunit

''' <summary>Tagging dialogs, vouchers and element search (issue 13).</summary>
Public Class TaggingDialogsTests
    ' A consolidation node under the namespace separator row: Tag(0) its type, Tag(1) its branch.
    Private Shared Function ConsolidationNode(ByVal grid As TreeGridView, ByVal type As String) As TreeGridNode
        ' Each Nodes.Add call below passes two values, and these two columns take them in order:
        ' Element first, then ConceptHead. The root row is the namespace separator, and Sales,
        ' with concept code C1, sits under it.
        grid.Columns.Add(New TreeGridColumn With {.Name = "Element"})
        grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "ConceptHead"})
        Dim root As TreeGridNode = grid.Nodes.Add("conNameSpaceSeparatorTag", "")
        Dim nd As TreeGridNode = root.Nodes.Add("Sales", "C1")
        ' Branch 7 in this Tag is the ProjNum of the North member row in ConsolidationData. The
        ' South row has ProjNum 8, so it does not match.
        nd.Tag = New ArrayList From {type, 7}
        ' The root is expanded so that its child is a shown row of the grid, as it would be when a
        ' user picks it.
        root.Expand()
        Return nd
    End Function

    ''' <summary>
    ''' tblConsolidationMember holds one value per concept and branch. tblMatrix holds the
    ''' adjustment rows (scenario Previous or Current) together with segment rows. An adjustment is
    ''' tied to a segment row through its SegmentId, and the tests expect the segment's BranchName
    ''' to be shown beside the adjustment's value.
    ''' </summary>
    Private Shared Function ConsolidationData() As DataSet
        Dim ds As New DataSet
        Dim members As DataTable = ds.Tables.Add("tblConsolidationMember")
        For Each c In {"ConceptCode", "BranchName", "Value"}
            members.Columns.Add(c)
        Next
        members.Columns.Add("ProjNum", GetType(Integer))
        members.Columns.Add("DateIndex", GetType(Double))
        ' North matches the node's branch (ProjNum 7) and the year passed to SendOption (DateIndex
        ' 2020).
        members.Rows.Add("C1", "North", "100", 7, 2020)
        members.Rows.Add("C1", "South", "900", 8, 2020)
        Dim matrix As DataTable = ds.Tables.Add("tblMatrix")
        For Each c In {"BranchName", "conScenario", "SegmentId", "conProvisionalNonProvisional", "Value"}
            matrix.Columns.Add(c)
        Next
        matrix.Columns.Add("EndDate", GetType(Double))
        ' These two North rows are the adjustments for 2020. S1 points at Seg A and S2 at Seg B.
        matrix.Rows.Add("North", "Previous", "S1", "", "40", 2020)
        matrix.Rows.Add("North", "Current", "S2", "", "25", 2020)
        ' Segment rows have no scenario and a Value of 0. In the expected output, the amount comes
        ' from the adjustment that carries the same SegmentId, not from these rows.
        matrix.Rows.Add("Seg A", "", "S1", "Pre", "0", 2019)
        matrix.Rows.Add("Seg B", "", "S2", "Post", "0", 2019)
        Return ds
    End Function

    ''' <summary>
    ''' Searches the whole control tree for the named grid. Each real row becomes "first cell=second
    ''' cell", and the blank new-row placeholder at the end of an editable grid is skipped.
    ''' </summary>
    Private Shared Function GridValues(ByVal f As Form, ByVal name As String) As List(Of String)
        Dim grid = CType(f.Controls.Find(name, True)(0), DataGridView)
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(1).Value)).ToList()
    End Function

    <Fact>
    Public Sub ConsolidationDetailsListTheBranchAndItsAdjustments()
        Dim f As New Frm_ShowDetailsConsolidation()
        f.SendOption(ConsolidationData(), ConsolidationNode(New TreeGridView, "Other"), 2020)
        ' Only North is listed, because South's ProjNum 8 differs from the node's branch 7.
        Assert.Equal({"North=100"}, GridValues(f, "dgv_Detail"))
        ' For type Other both adjustments are negated. Previous 40 under S1 gives Seg A=-40, and
        ' Current 25 under S2 gives Seg B=-25.
        Assert.Equal({"Seg A=-40", "Seg B=-25"}, GridValues(f, "grd_AdjstmntEntries"))
    End Sub

    <Fact>
    Public Sub ConsolidationAdjustmentWhoseSegmentHasNoRowIsLeftOut()
        Dim ds As DataSet = ConsolidationData()
        Dim orphan As DataRow = ds.Tables("tblMatrix").NewRow()
        ' SegmentId S9 has no segment row, so this adjustment has no branch name to show.
        orphan.ItemArray = New Object() {"North", "Previous", "S9", "", "5", 2020}
        ' The orphan is inserted at index 1, ahead of the Current row. This also checks that rows
        ' after an unmatched one are still listed.
        ds.Tables("tblMatrix").Rows.InsertAt(orphan, 1)
        Dim f As New Frm_ShowDetailsConsolidation()
        f.SendOption(ds, ConsolidationNode(New TreeGridView, "Other"), 2020)
        Assert.Equal({"Seg A=-40", "Seg B=-25"}, GridValues(f, "grd_AdjstmntEntries"))
    End Sub

    <Fact>
    Public Sub RedeemableKeepsThePreviousSignAndNegatesTheCurrent()
        Dim f As New Frm_ShowDetailsConsolidation()
        f.SendOption(ConsolidationData(), ConsolidationNode(New TreeGridView, "Redeemable"), 2020)
        ' For Redeemable the Previous value keeps its sign (40 for Seg A), while the Current value
        ' is negated (25 becomes -25 for Seg B).
        Assert.Equal({"Seg A=40", "Seg B=-25"}, GridValues(f, "grd_AdjstmntEntries"))
    End Sub

    <Fact>
    Public Sub DetailsOfANodeListEachOfItsCurrentPeriodRows()
        Dim t As New DataTable("z_List_New")
        For Each c In {"Tag_Code", "UOM", "z_Hierarchy"}
            t.Columns.Add(c)
        Next
        t.Columns.Add("z_Row_Index", GetType(Integer)) : t.Columns.Add("z_Context", GetType(Integer)) : t.Columns.Add("Value", GetType(Double))
        ' Both rows carry row index 5, the value in the node's Tag(0), and context 1. The test
        ' expects both rows, in table order.
        t.Rows.Add("Cash", "INR", "", 5, 1, 10) : t.Rows.Add("Bank", "INR", "", 5, 1, 20)
        Dim ds As New DataSet : ds.Tables.Add(t)
        ' AppSettings is found by reflection on the form's assembly. Its static fields are shared
        ' by every test in the process, so they are saved here and restored in Finally.
        Dim settings As Type = GetType(Frm_ShowDetailsNew).Assembly.GetType("App.AppSettings")
        Dim names As String() = {"DefaultDateFormat", "DefaultNumberFormat", "DefaultCurrencyFormat"}
        Dim saved As Object() = names.Select(Function(n) settings.GetField(n).GetValue(Nothing)).ToArray()
        Try
            For i As Integer = 0 To 2
                ' The three format settings hold "1", "2" and "3" only while SendOption runs.
                ' Finally puts the saved values back even if an assertion fails.
                settings.GetField(names(i)).SetValue(Nothing, CStr(i + 1))
            Next
            ' Here Tag is a plain Object array rather than an ArrayList. Its element 0, the value
            ' 5, is what the rows' z_Row_Index is matched against.
            Dim nd As New TreeGridNode With {.Tag = New Object() {5}}
            Dim f As New Frm_ShowDetailsNew()
            Using New DialogCloser()
                f.SendOption(ds, nd, 2)
            End Using
            ' The grid is read after the Using block ends, once SendOption has returned.
            Assert.Equal({"Cash=10", "Bank=20"}, GridValues(f, "dgv_Detail"))
        Finally
            For i As Integer = 0 To 2
                settings.GetField(names(i)).SetValue(Nothing, saved(i))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub EditedFootNoteReplacesTheNoteOfItsNodeAndYear()
        ' A fresh GUID in the file name gives every run its own database file.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "c2notes" & Guid.NewGuid().ToString("N") & ".mdb")
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path
        IO.File.WriteAllBytes(path, New Byte() {}) ' an empty file is an empty database to the Jet stand-in
        Using con As New OleDbConnection(conStr)
            con.Open()
            ' Code A1 has two notes: the 2020 one that is edited, and a 2019 one that must
            ' survive.
            For Each sql As String In {"CREATE TABLE TRAIL_FOOT_NOTE (STD_DTL_CDE TEXT(50), dtl_rend MEMO, dtl_yyr DOUBLE, ins_gmt INTEGER, usr_id INTEGER, chng_gmt INTEGER, FF_RND_VAL MEMO)",
                                       "INSERT INTO TRAIL_FOOT_NOTE (STD_DTL_CDE, dtl_rend, dtl_yyr) VALUES ('A1', 'old', 2020)",
                                       "INSERT INTO TRAIL_FOOT_NOTE (STD_DTL_CDE, dtl_rend, dtl_yyr) VALUES ('A1', 'last year', 2019)"}
                Call New OleDbCommand(sql, con).ExecuteNonQuery()
            Next
        End Using
        Dim settings As Type = GetType(frm_AddTrailFootNote).Assembly.GetType("App.AppSettings")
        ' The provider prefix and the file path go into the program's static settings as two parts
        ' matching conStr. They are not restored afterwards.
        settings.GetField("ConnectionString").SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=")
        settings.GetField("SourcePath").SetValue(Nothing, path)
        Using f As New frm_AddTrailFootNote()
            ' Code A1 with year 2020 picks the "old" row. The 2019 row of the same code is
            ' expected to stay as it was.
            f.SendOption("A1", 2020D, "", "<p>Net sales</p>")
            ' The form is shown first because Button.PerformClick raises Click only when the
            ' button can be selected, and a button on a hidden form cannot.
            f.Show()
            CType(f.Controls.Find("btn_Save", True)(0), Button).PerformClick()
        End Using
        ' The program's RemoteServer closes its connections before the test opens the file itself
        ' to read the rows back.
        Call New RemoteClass.RemoteServer().CloseConnections()
        Using con As New OleDbConnection(conStr)
            con.Open()
            Dim notes As New List(Of String)
            ' Ordering by dtl_yyr puts the 2019 row first and the edited 2020 row second.
            Using r = New OleDbCommand("SELECT dtl_rend, FF_RND_VAL FROM TRAIL_FOOT_NOTE WHERE STD_DTL_CDE = 'A1' ORDER BY dtl_yyr", con).ExecuteReader()
                While r.Read()
                    ' The 2019 row never set FF_RND_VAL, so it reads as DBNull and is shown as
                    ' empty: "last year|".
                    notes.Add(CStr(r(0)) & "|" & If(IsDBNull(r(1)), "", CStr(r(1))))
                End While
            End Using
            Assert.Equal(2, notes.Count)
            Assert.Equal("last year|", notes(0))
            ' The edited row's dtl_rend is expected to start with the plain text of the note,
            ' while FF_RND_VAL holds the HTML wrapped in html and body elements.
            Assert.StartsWith("Net sales", notes(1))
            Assert.Contains("|<html><body><p>Net sales</p></body>", notes(1))
        End Using
    End Sub

    <Fact>
    Public Sub PresentationTreeOrdersChildrenByIdAndDropsTheUsGaapPrefix()
        Dim ds As New DataSet
        ' The same three rows go into both tables, and both trees are checked the same way.
        For Each name As String In {"TreeView of Financial Statements", "Calculation"}
            Dim t As DataTable = ds.Tables.Add(name)
            For Each c In {"label", "is_parent", "prefix", "Element", "weight", "Type", "Level", "Role", "PresDocType", "RoleId", "id", "parent_id"}
                t.Columns.Add(c)
            Next
            ' The parent has id 1 and parent_id 0. The children point at it with parent_id 1 but
            ' are added in reverse id order (3, then 2), so the expected order can only come from
            ' sorting by id.
            t.Rows.Add("Balance sheet", "True", "", "BS", "", "", "0", "", "", "", "1", "0")
            t.Rows.Add("us-gaap:Assets", "False", "us-gaap", "Assets", "1", "", "1", "", "", "", "3", "1")
            t.Rows.Add("ind-as:Equity", "False", "ind-as", "Equity", "1", "", "1", "", "", "", "2", "1")
        Next
        Using f As New frm_Presentation()
            f.SendOption(ds)
            For Each name As String In {"trv_Presentation", "trv_Calculation"}
                Dim root As TreeNode = CType(f.Controls.Find(name, True)(0), TreeView).Nodes(0)
                ' Equity (id 2) comes before Assets (id 3) even though it was added later. Only
                ' the us-gaap: prefix is dropped from the label; ind-as: stays.
                Assert.Equal({"ind-as:Equity", "Assets"}, root.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub WeightChosenOnAPresentationNodeIsStoredInTheTreeTable()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "c3pres" & Guid.NewGuid().ToString("N") & ".mdb")
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path
        IO.File.WriteAllBytes(path, New Byte() {}) ' an empty file is an empty database to the Jet stand-in
        Using con As New OleDbConnection(conStr)
            con.Open()
            ' The table name contains spaces and so needs brackets. Its single row, id 3 with
            ' weight 1, corresponds to the Assets row of the DataSet.
            Call New OleDbCommand("CREATE TABLE [TreeView of Financial Statements] (id INTEGER, weight INTEGER)", con).ExecuteNonQuery()
            Call New OleDbCommand("INSERT INTO [TreeView of Financial Statements] VALUES (3, 1)", con).ExecuteNonQuery()
        End Using
        Dim settings As Type = GetType(frm_Presentation).Assembly.GetType("App.AppSettings")
        settings.GetField("ConnectionString").SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=")
        settings.GetField("SourcePath").SetValue(Nothing, path)
        Dim ds As New DataSet
        For Each name As String In {"TreeView of Financial Statements", "Calculation"}
            Dim t As DataTable = ds.Tables.Add(name)
            For Each c In {"label", "is_parent", "prefix", "Element", "weight", "Type", "Level", "Role", "PresDocType", "RoleId", "id", "parent_id"}
                t.Columns.Add(c)
            Next
            t.Rows.Add("Balance sheet", "True", "", "BS", "", "", "0", "", "", "", "1", "0")
            ' Assets has id 3, the same id as the database row the menu action is expected to
            ' update.
            t.Rows.Add("Assets", "False", "", "Assets", "1", "", "1", "", "", "", "3", "1")
        Next
        Using f As New frm_Presentation(), closer As New DialogCloser()
            f.SendOption(ds)
            Dim tree = CType(f.Controls.Find("trv_Presentation", True)(0), TreeView)
            ' Assets, the first child of the root, is selected before the menu action runs.
            tree.SelectedNode = tree.Nodes(0).Nodes(0)
            ' The menu item is a non-public instance property of the form, so it is reached by
            ' reflection. Clicking it is expected to turn the stored weight 1 of id 3 into -1.
            CType(GetType(frm_Presentation).GetProperty("SubtractToolStripMenuItem1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ToolStripMenuItem).PerformClick()
        End Using
        ' The program's connections are closed before the database is read back.
        Call New RemoteClass.RemoteServer().CloseConnections()
        Using con As New OleDbConnection(conStr)
            con.Open()
            Assert.Equal(-1, CInt(New OleDbCommand("SELECT weight FROM [TreeView of Financial Statements] WHERE id = 3", con).ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub AccountSearchListsTheRowsWhoseIdHoldsTheTypedText()
        Dim ds As New DataSet
        ' All five tables get the same columns, but only the third gets rows. The search is
        ' expected to list from that table.
        For i As Integer = 0 To 4
            Dim t As DataTable = ds.Tables.Add("T" & i)
            For Each c In {"Rowid", "AccountCode", "AccountHead", "ParentCode"}
                t.Columns.Add(c)
            Next
        Next
        ds.Tables(2).Rows.Add("101", "A101", "Cash", "1")
        ds.Tables(2).Rows.Add("201", "A201", "Bank", "2")
        ds.Tables(2).Rows.Add("110", "A110", "Stock", "1")
        Using f As New Frm_NewSearch()
            f.SendOption(ds, ConsolidationNode(New TreeGridView, "Other"), 0)
            ' The window title is expected to be C1, the node's ConceptHead cell.
            Assert.Equal("C1", f.Text)
            Dim txt = CType(f.Controls.Find("txt_Search", True)(0), TextBox)
            Dim list = CType(f.Controls.Find("ListView1", True)(0), ListView)
            ' Setting Text raises TextChanged, which is expected to refill the list at once. "10"
            ' occurs in Rowid 101 and 110 but not in 201.
            txt.Text = "10"
            Assert.Equal({"A101|Cash", "A110|Stock"}, list.Items.Cast(Of ListViewItem)().Select(Function(it) it.Text & "|" & it.SubItems(1).Text))
            Assert.True(list.Items(0).Selected)
            ' Enter and a double click open the row by the id kept in the fourth column.
            Assert.Equal("101", list.Items(0).SubItems(3).Text)
            ' A typed wildcard is searched for as text.
            txt.Text = "1*"
            ' No Rowid contains the literal "1*", so the list is empty.
            Assert.Empty(list.Items)
            txt.Text = ""
            ' Empty search text lists nothing at all, not every row.
            Assert.Empty(list.Items)
        End Using
    End Sub

    <Fact>
    Public Sub DetailsOfANodeKeepTheCurrentValueBesideThePreviousOne()
        Dim t As New DataTable("z_List_New")
        For Each c In {"Tag_Code", "UOM", "z_Hierarchy"}
            t.Columns.Add(c)
        Next
        t.Columns.Add("z_Row_Index", GetType(Integer)) : t.Columns.Add("z_Context", GetType(Integer)) : t.Columns.Add("Value", GetType(Double))
        ' One code and row index appear under contexts 1 and 2. They are expected to merge into a
        ' single grid row: 10 in the second cell, 8 in the third.
        t.Rows.Add("Cash", "INR", "", 5, 1, 10) : t.Rows.Add("Cash", "INR", "", 5, 2, 8)
        Dim ds As New DataSet : ds.Tables.Add(t)
        Dim settings As Type = GetType(Frm_ShowDetailsNew).Assembly.GetType("App.AppSettings")
        ' Only two format settings are set here. DefaultCurrencyFormat is neither changed nor
        ' saved.
        Dim names As String() = {"DefaultDateFormat", "DefaultNumberFormat"}
        Dim saved As Object() = names.Select(Function(n) settings.GetField(n).GetValue(Nothing)).ToArray()
        Try
            For i As Integer = 0 To 1
                settings.GetField(names(i)).SetValue(Nothing, CStr(i + 1))
            Next
            Dim f As New Frm_ShowDetailsNew()
            Using New DialogCloser()
                f.SendOption(ds, New TreeGridNode With {.Tag = New Object() {5}}, 2)
            End Using
            Dim row As DataGridViewRow = CType(f.Controls.Find("dgv_Detail", True)(0), DataGridView).Rows(0)
            Assert.Equal({10.0, 8.0}, {CDbl(row.Cells(1).Value), CDbl(row.Cells(2).Value)})
        Finally
            For i As Integer = 0 To 1
                settings.GetField(names(i)).SetValue(Nothing, saved(i))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub AccountSearchDoubleClickFocusesTheRowInTheNotesTree()
        Dim ds As New DataSet
        For i As Integer = 0 To 4
            Dim t As DataTable = ds.Tables.Add("T" & i)
            For Each c In {"Rowid", "AccountCode", "AccountHead", "ParentCode"}
                t.Columns.Add(c)
            Next
        Next
        ds.Tables(2).Rows.Add("7", "A7", "Cash", "1")
        ' The notes window holds WebTextBoxes, which can't be built here; the focus step touches only its tree.
        Dim notes As frm_TagNotes = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_TagNotes)), frm_TagNotes)
        Dim tree As New TreeGridView()
        ' The tree needs its columns before the two Nodes.Add calls below, which each fill Name
        ' and Code.
        tree.Columns.Add(New TreeGridColumn With {.Name = "Name"}) : tree.Columns.Add("Code", "Code")
        ' CalendarTree is a non-public property. It is set by reflection because the uninitialized
        ' form has no tree of its own.
        GetType(frm_TagNotes).GetProperty("CalendarTree", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(notes, tree)
        tree.Nodes.Add("Notes", "").Tag = New Object() {1}
        ' Row 1 is Cash, whose Tag holds id 7, the Rowid of the single search result.
        tree.Nodes.Add("Cash", "A7").Tag = New Object() {7}
        ' BuildRowLookup is invoked after both rows are added, so it sees them.
        GetType(frm_TagNotes).GetMethod("BuildRowLookup", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(notes, Nothing)
        ' The search form reaches the notes window only through this static registry field.
        ' Finally clears it so that later tests never see this half-built form.
        Dim registry As Reflection.FieldInfo = GetType(frm_TagNotes).Assembly.GetType("App.FormRegistry").GetField("TagNotesForm")
        registry.SetValue(Nothing, notes)
        Try
            Using f As New Frm_NewSearch()
                f.SendOption(ds, ConsolidationNode(New TreeGridView, "Other"), 0)
                f.Show()
                ' Typing 7 lists the single row with Rowid 7, and that row is the one the double
                ' click opens.
                CType(f.Controls.Find("txt_Search", True)(0), TextBox).Text = "7"
                ' The private handler is called directly, with no sender. The form was already
                ' shown by this point.
                GetType(Frm_NewSearch).GetMethod("ListView1_DoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
            End Using
            ' Row 1, the Cash row with id 7, is expected to be the current row of the notes tree.
            Assert.Equal(1, tree.CurrentCell.RowIndex)
        Finally
            registry.SetValue(Nothing, Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub TrialTaggingKeysWithNoCurrentNodeRunTheirOwnAction()
        Dim registry As Type = GetType(frm_TagTrial).Assembly.GetType("App.FormRegistry")
        Dim customCalc As Reflection.FieldInfo = registry.GetField("CustomCalcForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        ' The field is cleared first, so the assertion can pass only if the key press sets it.
        customCalc.SetValue(Nothing, Nothing)
        Using closer As New DialogCloser()
            Using f As New frm_TagTrial()
                ' Despite its name, FindNodeByPath takes a sender and KeyEventArgs, and it is
                ' driven here as the form's key handler.
                Dim keyDown = GetType(frm_TagTrial).GetMethod("FindNodeByPath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ' I needs a current node and does nothing without one.
                keyDown.Invoke(f, {Nothing, New KeyEventArgs(Keys.I)})
                ' Ctrl+Shift+Delete opens the custom calculation window, not the plain Delete rebuild.
                keyDown.Invoke(f, {Nothing, New KeyEventArgs(Keys.Delete Or Keys.Control Or Keys.Shift)})
                ' A non-Nothing registry entry shows that the custom calculation window was
                ' opened.
                Assert.NotNull(customCalc.GetValue(Nothing))
            End Using
        End Using
    End Sub
End Class
