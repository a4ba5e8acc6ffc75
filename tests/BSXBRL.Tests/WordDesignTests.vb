Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports AdvancedDataGridView
Imports BSXBRL
Imports Xunit

''' <summary>The custom calculation schema form of the Report menu (issue 15) and the Word design forms.</summary>
Public Class WordDesignTests
    ''' <summary>
    ''' Binding flags for the non-public instance members that the tests reach by reflection.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    <Fact>
    Public Sub CustomCalSchemaShowsTheTaxonomyAndItsSavedCalculation()
        Dim ds As New DataSet
        Dim t As DataTable = ds.Tables.Add("TaxonomyTable")
        t.Columns.Add("SecID")
        t.Columns.Add("Element_Name")
        t.Rows.Add("7", "RevenueFromOperations")
        t.Rows.Add("8", "OtherIncome")
        Dim links As DataTable = ds.Tables.Add("Element_List")
        links.Columns.Add("schema") : links.Columns.Add("element_name") : links.Columns.Add("role_id", GetType(Integer)) : links.Columns.Add("link")
        ' Schema "7" matches the parent's Tag(0), so this link row is the saved calculation
        ' expected in grd_Cal.
        links.Rows.Add("7", "OtherIncome", 1, "L1")
        Dim f As New Frm_CustomCalSchema()
        Dim parent As New TreeGridNode()
        parent.Tag = New ArrayList From {"7", "Revenue"}
        f.SendOption(ds, parent)
        Dim tree As TreeGridView = CType(f.Controls.Find("tgv_taxonomy", True)(0), TreeGridView)
        ' Both taxonomy rows appear in table order, with Element_Name in the second cell.
        Assert.Equal(2, tree.Nodes.Count)
        Assert.Equal("RevenueFromOperations", CStr(tree.Nodes(0).Cells(1).Value))
        Assert.Equal("OtherIncome", CStr(tree.Nodes(1).Cells(1).Value))
        ' The calculation saved for the element is listed for editing, header rows ticked.
        Dim calc As DataGridView = CType(f.Controls.Find("grd_Cal", True)(0), DataGridView)
        Assert.Equal("OtherIncome", CStr(calc.Rows(0).Cells(0).Value))
        ' The second cell of the calculation row is the tick, and it is expected to be True.
        Assert.True(CBool(calc.Rows(0).Cells(1).Value))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub CustomCalSchemaMembersBesideBuiltOnesKeepTheirHeadingRow()
        Dim f As New Frm_CustomCalSchema()
        Dim t As Type = GetType(Frm_CustomCalSchema)
        ' LoadSchemaTables is run first so that the form's _schemaTable exists before nodes are
        ' built.
        t.GetMethod("LoadSchemaTables", Hidden).Invoke(f, Nothing)
        Dim schema As DataTable = CType(t.GetField("_schemaTable", Hidden).GetValue(f), DataTable)
        ' _hashtable3 is given an empty Hashtable before BuildTaxonomyNodes runs.
        t.GetField("_hashtable3", Hidden).SetValue(f, New Hashtable)
        Dim rows As New DataTable
        rows.Columns.Add(Constants.mcontCol_MemberName, GetType(Integer))
        rows.Columns.Add(Constants.mcontCol_DimensionDepth, GetType(Integer))
        For Each c In {Constants.mcontCol_DomainMember, Constants.mcontCol_Dimension, Constants.mcontCol_DomainMemberName, Constants.mcontCol_TaxonomyConcept, Constants.mcontCol_Ordinal, Constants.mcontCol_Label, Constants.mcontCol_Name}
            rows.Columns.Add(c)
        Next
        ' Both rows use member name 7, the id passed below. They differ in domain member text and
        ' in Ordinal (1 and 2).
        rows.Rows.Add(7, 71, "Equity share capital", "", "", "", "1", "", "")
        rows.Rows.Add(7, 72, "Reserves", "", "", "", "2", "", "")
        ' A heading whose first id has already put a member under it.
        Dim tree As TreeGridView = CType(f.Controls.Find("tgv_taxonomy", True)(0), TreeGridView)
        Dim heading As TreeGridNode = tree.Nodes.Add("Heading")
        ' The heading already holds a child, as it would after its first id was processed.
        heading.Nodes.Add("Opening balance")
        t.GetMethod("BuildTaxonomyNodes", Hidden).Invoke(f, New Object() {heading, 7, rows, "", 2, 5, "Heading", "Row"})
        Assert.Equal(2, schema.Rows.Count)
        ' Column 2 of the first schema row holds 5, the sixth argument. Columns 9 and 10 hold the
        ' two trailing strings, even though the heading already had a child.
        Assert.Equal("5", CStr(schema.Rows(0)(2)))
        Assert.Equal("Heading", CStr(schema.Rows(0)(9)))
        Assert.Equal("Row", CStr(schema.Rows(0)(10)))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub WordTreeRowShowsTheDerivedName()
        ' The form holds a WebTextBox, which can't be built here; the tree load touches only the grid.
        Dim f As Object = FormatterServices.GetUninitializedObject(GetType(Frm_Word))
        Dim grid As New TreeGridView
        grid.Columns.Add(New TreeGridColumn With {.Name = "accName"})
        For Each c In {"sno", "ParentSno", "ParentChild", "rid", "GuidId"}
            grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = c})
        Next
        ' tgv_Taxonomy is a non-public property. The uninitialized form has no grid, so this one
        ' is set in its place.
        GetType(Frm_Word).GetProperty("tgv_Taxonomy", Hidden).SetValue(f, grid)
        Dim table As New DataTable
        For Each c In {"sno", "ParentSno", "ParentChild", "cdr_add", "accName", "abstract", "cdr_TypeOf", "cdr_RoleSno", "cdr_name", "cdr_idref", "rid", "GuidId"}
            table.Columns.Add(c)
        Next
        ' The parent row has sno 1. The child row points at it with ParentSno 1.
        Dim parentRow As DataRow = table.Rows.Add("1", "0", "", "n", "Root", "false", "", "", "Root", "", "", "")
        ' accName is RevenueFromOperations, while cdr_name holds the readable label that the node
        ' is expected to show.
        table.Rows.Add("2", "1", "", "n", "RevenueFromOperations", "false", "ToMonetaryItem", "Role1", "Revenue from operations", "", "", "")
        Dim root As TreeGridNode = grid.Nodes.Add("Root")
        root.Expand()
        GetType(Frm_Word).GetMethod("PopulateTreeNodes", Hidden).Invoke(f, New Object() {parentRow, root, table, "", 0})
        ' The child node's accName cell holds cdr_name, not accName.
        Assert.Equal("Revenue from operations", CStr(root.Nodes(0).Cells("accName").Value))
    End Sub

    <Fact>
    Public Sub WordRevFinalizedUnbuiltLeavesTheWordControlAlone()
        ' A form whose build stopped (here at its WebTextBox) is finalized with disposing False.
        Dim f As Object = FormatterServices.GetUninitializedObject(GetType(Frm_WordRev))
        ' The finalizer is suppressed because the test calls Dispose(False) itself. This keeps the
        ' finalizer thread from running it again on this half-made object.
        GC.SuppressFinalize(f)
        ' The protected Dispose(Boolean) overload is picked by its parameter type. The test passes
        ' if this call throws nothing.
        GetType(Frm_WordRev).GetMethod("Dispose", Hidden, Nothing, {GetType(Boolean)}, Nothing).Invoke(f, New Object() {False})
    End Sub

    <Fact>
    Public Sub BlankWordDocumentIsTakenFromTheTemplates()
        Dim templates As String = IO.Path.Combine(Application.StartupPath, "Templates")
        ' made records whether this test is creating Templates, so that the folder is deleted only
        ' in that case.
        Dim made As Boolean = Not IO.Directory.Exists(templates)
        Dim blank As String = IO.Path.Combine(Application.StartupPath, "BlankDocument.doc")
        IO.Directory.CreateDirectory(templates)
        IO.File.WriteAllText(IO.Path.Combine(templates, "BlankDocument.doc"), "")
        Dim f As New frm_MainWord()
        Try
            ' OpenBlankDoc is expected to copy Templates\BlankDocument.doc into the program folder
            ' and open it in AxFramerControl1.
            f.OpenBlankDoc()
            Assert.True(IO.File.Exists(blank))
            ' GetValue returns Object, so DocumentOpened is read late-bound from the control.
            Assert.True(GetType(frm_MainWord).GetProperty("AxFramerControl1", Hidden).GetValue(f).DocumentOpened)
        Finally
            ' Cleanup runs whether or not an assertion failed. It removes the copied document, the
            ' template and, if the test made it, the folder.
            f.Dispose()
            IO.File.Delete(blank)
            IO.File.Delete(IO.Path.Combine(templates, "BlankDocument.doc"))
            If made Then IO.Directory.Delete(templates)
        End Try
    End Sub
End Class
