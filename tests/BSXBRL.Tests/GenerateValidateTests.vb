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
        state.GetField("SheetInfoTable").SetValue(Nothing, New Hashtable From {{0, New SheetInfo With {.SheetName = "Balance Sheet"}}})
        state.GetField("DiffList").SetValue(Nothing, New ArrayList(diffs))
        GetType(Form).GetMethod("OnLoad", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {EventArgs.Empty})
        Return CType(form.GetType().GetProperty("ListView1", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(form), ListView)
    End Function

    <Fact>
    Public Sub ErrorDescriptionListsEachDiffOnItsSheetRow()
        Using form As New Frm_ErrorDescription(), closer As New DialogCloser(form)
            Dim list As ListView = LoadDiffs(form, New cls_Diff With {.DiffType = 1, .U_ID = 11, .Amount_CYT = 1500, .Relation_CYAT = "0!3,2", .Relation_CYLT = "0!7,2"})
            Assert.Empty(closer.Closed)
            Assert.Equal("Balance Sheet", list.Items(0).Text)
            Assert.Equal("7", list.Items(0).SubItems(1).Text)
            Assert.Equal("1500", list.Items(0).SubItems(4).Text)
            Assert.Equal("Missing Item", list.Items(0).SubItems(11).Text)
            Assert.Equal(Color.LightCoral, list.Items(0).BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub ErrorDescriptionMarksAdjacentRowsOfOneUidAsBothYears()
        Using form As New Frm_ErrorDescription(), closer As New DialogCloser(form)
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
            Dim list As ListView = LoadDiffs(form, New cls_Diff With {.DiffType = 1, .Amount_CYT = 1500, .Relation_CYAT = "0!3,2", .Relation_CYLT = "0!7,2"})
            Assert.Empty(closer.Closed)
            Assert.Equal(Color.LightCoral, list.Items(0).BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub GenerateIsRefusedInDemoMode()
        Dim main As New frm_Main()
        RemoteClass.XBRL.IsDemo = True
        Try
            Using closer As New DialogCloser(main)
                main.GenerateToolStripMenuItem_Click(Nothing, EventArgs.Empty)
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
        Dim section As AdvancedDataGridView.TreeGridNode = grid.Nodes(0).Nodes.Add("2")
        section.Nodes.Add("1")
        Dim combo As New WebControl.WebCombo()
        combo.Items.AddRange({"Yearly", "Half-yearly", "Abridged"})
        combo.SelectedIndex = 2
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(frm_GenerateXml2012_14).GetField("_tgv_Taxonomy", flags).SetValue(f, grid)
        GetType(frm_GenerateXml2012_14).GetField("_WebCombo1", flags).SetValue(f, combo)
        GetType(frm_GenerateXml2012_14).GetMethod("ApplyPeriodSelection", flags).Invoke(f, {combo, EventArgs.Empty})
        Assert.True(section.Expanded)
    End Sub

End Class
