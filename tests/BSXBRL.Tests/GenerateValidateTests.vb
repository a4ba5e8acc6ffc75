Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The validation forms of XBRL generation, driven through their own handlers.</summary>
Public Class GenerateValidateTests
    ''' <summary>Loads Frm_ErrorDescription over the given diffs (all on sheet 0) and returns its list.</summary>
    Private Shared Function LoadDiffs(ByVal form As Form, ParamArray diffs() As cls_Diff) As ListView
        Dim state As Type = GetType(Frm_ErrorDescription).Assembly.GetType("App.SessionState")
        ' Sheet index 0 maps to "Balance Sheet"; each diff's relation begins with "0!", the same
        ' sheet.
        state.GetField("SheetInfoTable").SetValue(Nothing, New Hashtable From {{0, New SheetInfo With {.SheetName = "Balance Sheet"}}})
        state.GetField("DiffList").SetValue(Nothing, New ArrayList(diffs))
        ' Raising OnLoad runs the form's Load handlers without showing it.
        GetType(Form).GetMethod("OnLoad", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {EventArgs.Empty})
        Return CType(form.GetType().GetProperty("ListView1", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(form), ListView)
    End Function

    <Fact>
    Public Sub ErrorDescriptionListsEachDiffOnItsSheetRow()
        Using form As New Frm_ErrorDescription(), closer As New DialogCloser(form)
            Dim list As ListView = LoadDiffs(form, New cls_Diff With {.DiffType = 1, .U_ID = 11, .Amount_CYT = 1500, .Relation_CYAT = "0!3,2", .Relation_CYLT = "0!7,2"})
            Assert.Empty(closer.Closed)
            Assert.Equal("Balance Sheet", list.Items(0).Text)
            ' The row shown, 7, comes from Relation_CYLT "0!7,2", not from Relation_CYAT "0!3,2".
            Assert.Equal("7", list.Items(0).SubItems(1).Text)
            Assert.Equal("1500", list.Items(0).SubItems(4).Text)
            Assert.Equal("Missing Item", list.Items(0).SubItems(11).Text)
            ' DiffType 1 is shown as "Missing Item" in subitem 11 with a LightCoral background.
            Assert.Equal(Color.LightCoral, list.Items(0).BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub ErrorDescriptionMarksAdjacentRowsOfOneUidAsBothYears()
        Using form As New Frm_ErrorDescription(), closer As New DialogCloser(form)
            ' Two adjacent diffs share U_ID 5 with Years 1 and 2, so the first row is labelled as
            ' both years and both rows turn yellow.
            Dim list As ListView = LoadDiffs(form, New cls_Diff With {.DiffType = 4, .U_ID = 5, .Year = 1, .Relation_CYLT = "0!2,2"},
                                             New cls_Diff With {.DiffType = 4, .U_ID = 5, .Year = 2, .Relation_CYLT = "0!9,2"})
            Assert.Equal("Previous and Current Year", list.Items(0).SubItems(10).Text)
            Assert.Equal(Color.Yellow, list.Items(0).BackColor)
            Assert.Equal(Color.Yellow, list.Items(1).BackColor)
        End Using
    End Sub
    <Fact>
    Public Sub ErrorDescriptionListsAFirstDiffWithoutUidWithoutError()
        Using form As New Frm_ErrorDescription(), closer As New DialogCloser(form)
            ' U_ID is left at its default, yet the diff must still be listed with no message.
            Dim list As ListView = LoadDiffs(form, New cls_Diff With {.DiffType = 1, .Amount_CYT = 1500, .Relation_CYAT = "0!3,2", .Relation_CYLT = "0!7,2"})
            Assert.Empty(closer.Closed)
            Assert.Equal(Color.LightCoral, list.Items(0).BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub GenerateIsRefusedInDemoMode()
        Dim main As New frm_Main()
        ' IsDemo is shared, so the Finally resets it to keep later tests out of demo mode.
        RemoteClass.XBRL.IsDemo = True
        Try
            Using closer As New DialogCloser(main)
                main.GenerateToolStripMenuItem_Click(Nothing, EventArgs.Empty)
                ' Exactly one refusal message is expected, and no frm_GenerateXml form may be open
                ' afterwards.
                Assert.Equal(1, closer.Closed.Count)
                Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) f.Name.StartsWith("frm_GenerateXml"))
            End Using
        Finally
            RemoteClass.XBRL.IsDemo = False
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PeriodComboThirdEntryOpensTheAbridgedSections()
        ' The form holds a WebTextBox, so the handler runs on an unbuilt instance with its tree and combo set.
        Dim f As Object = System.Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_GenerateXml2012_14))
        Dim grid As New AdvancedDataGridView.TreeGridView()
        grid.Columns.Add("sAttrib", "sAttrib")
        For i As Integer = 0 To 3
            grid.Nodes.Add("")
        Next
        ' Node 0 gets a child "2" with a grandchild "1"; the test checks that this child is
        ' expanded.
        Dim section As AdvancedDataGridView.TreeGridNode = grid.Nodes(0).Nodes.Add("2")
        section.Nodes.Add("1")
        Dim combo As New WebControl.WebCombo()
        combo.Items.AddRange({"Yearly", "Half-yearly", "Abridged"})
        ' Index 2 is the "Abridged" entry, the case under test.
        combo.SelectedIndex = 2
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(frm_GenerateXml2012_14).GetField("_tgv_Taxonomy", flags).SetValue(f, grid)
        GetType(frm_GenerateXml2012_14).GetField("_WebCombo1", flags).SetValue(f, combo)
        GetType(frm_GenerateXml2012_14).GetMethod("ApplyPeriodSelection", flags).Invoke(f, {combo, EventArgs.Empty})
        Assert.True(section.Expanded)
    End Sub

    ''' <summary>Runs the 2015 taxonomy tree builder on an unbuilt form (it holds a WebTextBox) over a root row and one child row.</summary>
    Private Shared Function BuildTaxonomyChild(ByVal tag As String, ByVal domain As String) As AdvancedDataGridView.TreeGridNode
        Dim f As Object = System.Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_GenerateXml2015))
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim setField = Sub(name As String, value As Object) GetType(frm_GenerateXml2015).GetField(name, flags).SetValue(f, value)
        Dim grid As New AdvancedDataGridView.TreeGridView()
        grid.Columns.Add("c0", "c0") : grid.Columns.Add("c1", "c1")
        Dim saved As New DataTable
        For i As Integer = 1 To 18
            ' Eighteen unnamed columns, which DataTable names Column1 to Column18.
            saved.Columns.Add()
        Next
        setField("_columnList", New ArrayList) : setField("_WebCombo1", New WebControl.WebCombo()) : setField("_tgv_Taxonomy", grid)
        setField("dt_taxonomy", saved) : setField("_itemIndexes", New Hashtable) : setField("_conceptIndexes", New Hashtable)
        Dim rows As New DataTable
        rows.Columns.Add("SRNO", GetType(Integer)) : rows.Columns.Add("Parent", GetType(Integer))
        ' Seventeen names after SRNO and Parent make 19 columns; each Rows.Add below passes 19
        ' values in this order.
        For Each name As String In "ispure rik statement refNo Tag Domain RoleType label srNumber Balance elementName isAbstract isAdditional SchemaInstanceId InstanceId ForOfficeUse periodType".Split(" "c)
            rows.Columns.Add(name)
        Next
        Dim root As DataRow = rows.Rows.Add(1, 0, "0", "0", "4022", "r1", "<b>Assets</b>", "NO", "", "Assets", "1", "", "Assets", "1", "0", "i", "i", "0", "duration")
        ' Parent 1 points at the root's SRNO 1, so the builder attaches this row under the root;
        ' only tag and domain vary between tests.
        rows.Rows.Add(2, 1, "0", "0", "4022", "r2", tag, domain, "role", "Cash", "2", "debit", "Cash", "0", "0", "i", "i", "0", "instant")
        Dim rootNode As AdvancedDataGridView.TreeGridNode = grid.Nodes.Add("r1")
        ' The arguments are the root row, its node, the full row table, an empty string and 0.
        GetType(frm_GenerateXml2015).GetMethod("PopulateTreeNodes", flags).Invoke(f, {root, rootNode, rows, "", 0})
        Return rootNode
    End Function

    <Fact>
    Public Sub TaxonomyTreeAddsTheChildRowsOfARoot()
        Using closer As New DialogCloser()
            ' With a bold label and domain "NO", the child is built, and its first cell holds its
            ' refNo "r2".
            Dim rootNode As AdvancedDataGridView.TreeGridNode = BuildTaxonomyChild("<b>Cash</b>", "NO")
            Assert.Empty(closer.Closed)
            Assert.Equal("r2", rootNode.Nodes(0).Cells(0).Value)
        End Using
    End Sub

    <Fact>
    Public Sub TaxonomyTreeShowsWhyADomainChildWithoutABoldLabelWasNotBuilt()
        Using closer As New DialogCloser()
            ' "Segment" has no bold tag and domain "YES", so no child is built and one message
            ' explains why.
            BuildTaxonomyChild("Segment", "YES")
            Assert.Equal(1, closer.Closed.Count)
        End Using
    End Sub

End Class
