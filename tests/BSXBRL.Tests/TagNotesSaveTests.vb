Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports BSXBRL
Imports Xunit

''' <summary>Notes tagging: the save of the selected node's links takes the edited codes as they are; the tree shows each node's values.</summary>
Public Class TagNotesSaveTests
    <Fact>
    Public Sub SaveSelectedNodeClearsLinksWhoseCodeHoldsAnApostrophe()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "tagnotes" & Guid.NewGuid().ToString("N"))
        ' The database path is the extension-less temp name plus ".", matching ConnectionString &
        ' CompanyId & ".". For a name N this gives Data Source=<dir>/N.
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file & "."
        IO.File.WriteAllBytes(file & ".", New Byte() {}) ' an empty file is an empty database to the Jet stand-in
        Using con As New OleDbConnection(conStr)
            con.Open()
            ' '' is an escaped apostrophe in Jet SQL. The rows seeded are O'Brien with COA 7,
            ' Director's Report with COA 5, and a node row for COA 5.
            For Each sql As String In {"CREATE TABLE CT_Template_CAL (ELRCode TEXT(100), COA_CODE LONG, Weight LONG)",
                                       "CREATE TABLE CT_Template_CAL_Nodes (COA_CODE LONG)",
                                       "INSERT INTO CT_Template_CAL VALUES ('O''Brien', 7, 1)",
                                       "INSERT INTO CT_Template_CAL VALUES ('Director''s Report', 5, 1)",
                                       "INSERT INTO CT_Template_CAL_Nodes VALUES (5)"}
                Call New OleDbCommand(sql, con).ExecuteNonQuery()
            Next
        End Using
        ' The window reaches the company database through ConnectionString & CompanyId & "."; the first is a hidden value.
        Dim settings As Type = GetType(frm_TagNotes).Assembly.GetType("App.AppSettings")
        Dim oldConnection As Object = settings.GetField("ConnectionString").GetValue(Nothing)
        ' The trailing "/" lets CompanyId & "." be appended to form the file path.
        settings.GetField("ConnectionString").SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.GetDirectoryName(file) & "/")
        ' CompanyId is the bare file name, so the composed path names the file created above.
        settings.GetField("CompanyId").SetValue(Nothing, IO.Path.GetFileName(file))
        ' The form holds WebTextBoxes, which can't be built here; the save touches none of them.
        Dim f As frm_TagNotes = CType(FormatterServices.GetUninitializedObject(GetType(frm_TagNotes)), frm_TagNotes)
        GetType(frm_TagNotes).GetField("_remoteServer", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, New RemoteClass.RemoteServer())
        GetType(frm_TagNotes).GetProperty("CalendarTree", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, New AdvancedDataGridView.TreeGridView())
        f.DtDel = New DataTable()
        f.DtDel.Columns.Add("COACode", GetType(Integer))
        f.DtDel.Columns.Add("PHCDCode", GetType(String))
        ' Each DtDel row pairs a COACode with a PHCDCode. O'Brien is paired with 0 here, while its
        ' stored row has COA 7.
        f.DtDel.Rows.Add(0, "O'Brien")
        f.DtDel.Rows.Add(5, "Director's Report")
        ' PrevDtDel has DtDel's columns but no rows.
        f.PrevDtDel = f.DtDel.Clone()
        f.TagTable = New DataTable()
        f.Prevdt = New DataTable()
        Try
            ' A closer with no form closes any dialog the save raises.
            Using closer As New DialogCloser()
                f.saveSelectedNode()
            End Using
        Finally
            settings.GetField("ConnectionString").SetValue(Nothing, oldConnection)
            settings.GetField("CompanyId").SetValue(Nothing, "")
            Call New RemoteClass.RemoteServer().CloseConnections()
        End Try
        Using con As New OleDbConnection(conStr)
            con.Open()
            ' The O'Brien row survives, but its Weight is now 0.
            Assert.Equal(0, CInt(New OleDbCommand("SELECT Weight FROM CT_Template_CAL WHERE COA_CODE = 7", con).ExecuteScalar()))
            ' The COA 5 row for Director's Report is gone.
            Assert.Equal(0, CInt(New OleDbCommand("SELECT COUNT(*) FROM CT_Template_CAL WHERE COA_CODE = 5", con).ExecuteScalar()))
            ' The node row for COA 5 is gone as well.
            Assert.Equal(0, CInt(New OleDbCommand("SELECT COUNT(*) FROM CT_Template_CAL_Nodes", con).ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub LoadCurrentNodeRowsReadsTheSelectedNodesLinks()
        Dim f As frm_TagNotes = CType(FormatterServices.GetUninitializedObject(GetType(frm_TagNotes)), frm_TagNotes)
        Dim tree As New AdvancedDataGridView.TreeGridView()
        tree.Columns.Add("Name", "Name")
        GetType(frm_TagNotes).GetProperty("CalendarTree", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, tree)
        Dim links As New DataTable()
        For Each column As String In {"COACode", "BankTemplateCode", "ELRCode", "Weight", "ItemSrl", "SummCode", "ItemType", "TAG"}
            links.Columns.Add(column)
        Next
        ' Two links are seeded, tagged Revenue and Expenses. The node is named Revenue, so only
        ' COACode 7 is expected to be copied.
        links.Rows.Add(7, 1, 2, 1, "1", "", "", "Revenue")
        links.Rows.Add(8, 1, 2, 1, "2", "", "", "Expenses")
        f.TagData = New DataSet()
        links.TableName = "Elements"
        f.TagData.Tables.Add(links)
        ' The variables table has only a TAG column and no rows, so Tag(2) gets nothing.
        f.TagData.Tables.Add("Elements_Variables").Columns.Add("TAG")
        Dim node As AdvancedDataGridView.TreeGridNode = tree.Nodes.Add("Revenue")
        node.Tag = New Object() {"Revenue", links.Clone(), New DataTable()}
        ' Setting CurrentCell makes this node current, which is the node LoadCurrentNodeRows
        ' reads.
        tree.CurrentCell = node.Cells(0)
        GetType(frm_TagNotes).GetMethod("LoadCurrentNodeRows", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        ' Columns added without a type hold strings, so the copied COACode reads "7".
        Assert.Equal("7", CType(node.Tag(1), DataTable).Rows.Cast(Of DataRow)().Single()("COACode"))
    End Sub

    <Fact>
    Public Sub LoadCurrentNodeRowsKeepsTheVariableLinksInTheSecondTable()
        Dim f As frm_TagNotes = CType(FormatterServices.GetUninitializedObject(GetType(frm_TagNotes)), frm_TagNotes)
        Dim tree As New AdvancedDataGridView.TreeGridView()
        tree.Columns.Add("Name", "Name")
        GetType(frm_TagNotes).GetProperty("CalendarTree", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, tree)
        Dim links As New DataTable("Elements")
        For Each column As String In {"COACode", "BankTemplateCode", "ELRCode", "Weight", "ItemSrl", "SummCode", "ItemType", "TAG"}
            links.Columns.Add(column)
        Next
        links.Rows.Add(7, 1, 2, 1, "1", "", "", "Revenue")
        Dim variables As DataTable = links.Clone()
        variables.TableName = "Elements_Variables"
        ' This variable link is tagged Revenue with COACode 9. It must land in Tag(2) and not in
        ' Tag(1).
        variables.Rows.Add(9, 1, 2, 1, "3", "", "", "Revenue")
        f.TagData = New DataSet()
        f.TagData.Tables.Add(links)
        f.TagData.Tables.Add(variables)
        Dim node As AdvancedDataGridView.TreeGridNode = tree.Nodes.Add("Revenue")
        node.Tag = New Object() {"Revenue", links.Clone(), links.Clone()}
        tree.CurrentCell = node.Cells(0)
        GetType(frm_TagNotes).GetMethod("LoadCurrentNodeRows", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        Assert.Equal("7", CType(node.Tag(1), DataTable).Rows.Cast(Of DataRow)().Single()("COACode"))
        Assert.Equal("9", CType(node.Tag(2), DataTable).Rows.Cast(Of DataRow)().Single()("COACode"))
    End Sub

    ''' <summary>A nine-column tree set on the window, holding one node with the given values.</summary>
    Private Shared Function TagNotesWithNode(ByVal f As frm_TagNotes, ParamArray values As Object()) As AdvancedDataGridView.TreeGridNode
        Dim tree As New AdvancedDataGridView.TreeGridView()
        For i As Integer = 0 To 8
            tree.Columns.Add("c" & i, "c" & i)
        Next
        GetType(frm_TagNotes).GetProperty("CalendarTree", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, tree)
        ' Nodes.Add fills cells c0 onward in order, and any column after the last value stays
        ' empty.
        Return tree.Nodes.Add(values)
    End Function

    <Fact>
    Public Sub ValidatingANoteTitleRowAsksForAChildCell()
        Dim f As frm_TagNotes = CType(FormatterServices.GetUninitializedObject(GetType(frm_TagNotes)), frm_TagNotes)
        ' "Note Title " with its trailing space is the seventh value, so it goes in column c6.
        Dim node As AdvancedDataGridView.TreeGridNode = TagNotesWithNode(f, "Title", "", "", "", "", "", "Note Title ")
        node.DataGridView.CurrentCell = node.Cells(0)
        Using closer As New DialogCloser()
            ' The method is called as an event handler, with Nothing as sender.
            GetType(frm_TagNotes).GetMethod("ValidateCurrentNode", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
            Assert.Single(closer.Closed)
        End Using
    End Sub

    <Fact>
    Public Sub DeiChildShowsTheSumOfItsRowsOnce()
        Dim f As frm_TagNotes = CType(FormatterServices.GetUninitializedObject(GetType(frm_TagNotes)), frm_TagNotes)
        Dim root As AdvancedDataGridView.TreeGridNode = TagNotesWithNode(f, "DEI")
        ' TagTable gets seven untyped columns, and Prevdt is an empty copy of them.
        f.TagTable = New DataTable()
        For i As Integer = 1 To 7
            f.TagTable.Columns.Add("t" & i)
        Next
        f.Prevdt = f.TagTable.Clone()
        Dim calendar As New DataTable("Calendar")
        For Each column As String In {"ParentCalendarElementId", "CalendarElementId", "ElementId", "Value", "Level", "Label", "RoleId", "DeletedFlag", "Description"}
            calendar.Columns.Add(column)
        Next
        ' Both calendar rows have ParentCalendarElementId 2, with values 40 and 2. Each row
        ' supplies eight values, so Description stays empty.
        calendar.Rows.Add(2, 10, 1, 40, 1, "Cash", 1, "")
        calendar.Rows.Add(2, 11, 1, 2, 1, "Bank", 1, "")
        f.TagData = New DataSet()
        f.TagData.Tables.Add(calendar)
        Dim dei As New DataTable("DEI")
        For Each column As String In {"CalendarElementId", "TaxonomyElementId", "TaxonomyElementSubItem", "TaxonomyElementParent", "Sequence", "Virtualreference", "ColumnContextRef", "Alignment", "Original", "Version"}
            dei.Columns.Add(column)
        Next
        ' Row 2 (cash) has parent 1, making it the only child of the root row.
        dei.Rows.Add(1, "root", "", 0, 1)
        dei.Rows.Add(2, "cash", "", 1, 1)
        ' The tree is built from the root row down, under the node passed in.
        f.PopulateTree(dei.Rows(0), root, dei, "Parent")
        ' The expected sum is 40 + 2 = 42. Rows added twice would show 84 instead.
        Assert.Equal("42", CStr(root.Nodes(0).Cells(4).Value))
    End Sub
End Class
