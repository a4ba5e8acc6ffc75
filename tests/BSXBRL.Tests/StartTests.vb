Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The start chain (issue 10): the main window the login opens, its menus joined to their forms.</summary>
Public Class StartTests
    ''' <summary>
    ''' Depth-first search through the menu items, returning the first item with the name at any
    ''' depth, or Nothing. A match that is not a ToolStripMenuItem makes the CType throw.
    ''' </summary>
    Private Shared Function MenuItem(ByVal items As ToolStripItemCollection, ByVal name As String) As ToolStripMenuItem
        For Each item As ToolStripItem In items
            If item.Name = name Then Return CType(item, ToolStripMenuItem)
            Dim parent As ToolStripDropDownItem = TryCast(item, ToolStripDropDownItem)
            ' Only drop-down items have children. Other items, such as separators, give Nothing
            ' and the loop moves on.
            Dim found As ToolStripMenuItem = If(parent Is Nothing, Nothing, MenuItem(parent.DropDownItems, name))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Function MenuItem(ByVal main As Form, ByVal name As String) As ToolStripMenuItem
        ' Only the form's direct controls are searched, and First throws if none of them is a
        ' MenuStrip.
        Return MenuItem(main.Controls.OfType(Of MenuStrip)().First().Items, name)
    End Function

    <Fact>
    Public Sub ImportXmlCurrentYearOpensTheXmlImport()
        Dim main As New frm_Main()
        Using closer As New DialogCloser(main)
            ' PerformClick raises Click as if the user chose the item, and the closer then
            ' collects whatever window it opens.
            MenuItem(main, "AllYearsToolStripMenuItem").PerformClick()
            Assert.Contains("XBRL Export", closer.Closed)
        End Using
    End Sub

    <Fact>
    Public Sub LogoffAsksFirstAndARefusalKeepsTheMainWindow()
        Dim main As New frm_Main()
        ' The window is shown first so the log-off has a live window to keep or close.
        main.Show()
        Using closer As New DialogCloser(main)
            MenuItem(main, "LogOffToolStripMenuItem").PerformClick()
            ' The one closed window is the question, and dismissing it is the refusal the test
            ' name describes.
            Assert.Equal(1, closer.Closed.Count)
            Assert.False(main.IsDisposed)
            ' The form is disposed inside the Using, before the closer is.
            main.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ExTablesOpensTheTableWindowWithTheDocumentListDockedAtItsBottom()
        ' App.FormRegistry is reached by name. Its shared MainForm, MdiForm and ListOfDocsForm
        ' fields carry the windows the menu uses.
        Dim registry As Type = GetType(frm_Main).Assembly.GetType("App.FormRegistry")
        Dim connection As Reflection.FieldInfo = GetType(frm_Main).Assembly.GetType("App.AppSettings").GetField("ConnectionString")
        Dim loginConnection As Object = connection.GetValue(Nothing)
        ' The login sets it from a hidden value; a well-formed connection string stands in for it.
        connection.SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(IO.Path.GetTempPath(), "company"))
        Dim main As New frm_Main()
        ' The new main window is registered so the menu handler finds it through the registry.
        registry.GetField("MainForm").SetValue(Nothing, main)
        Try
            Using closer As New DialogCloser(main)
                MenuItem(main, "ExTables").PerformClick()
                Dim mdi As frm_MDI = CType(registry.GetField("MdiForm").GetValue(Nothing), frm_MDI)
                Dim docs As frm_ListOfDocs = CType(registry.GetField("ListOfDocsForm").GetValue(Nothing), frm_ListOfDocs)
                ' The document list must sit in the MDI window's own DockPanel1, docked at its
                ' bottom.
                Assert.Same(mdi.DockPanel1, docs.DockPanel)
                Assert.Equal(WeifenLuo.WinFormsUI.Docking.DockState.DockBottom, docs.DockState)
            End Using
        Finally
            ' The shared registry and connection are reset so later tests start with none of these
            ' windows set.
            CType(registry.GetField("MdiForm").GetValue(Nothing), Form)?.Close()
            registry.GetField("MdiForm").SetValue(Nothing, Nothing)
            registry.GetField("MainForm").SetValue(Nothing, Nothing)
            connection.SetValue(Nothing, loginConnection)
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub BalanceSheetShowsAnUnreachableSourceAndStillLoadsBlankTrees()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
        Using f As New BalanceSheetForm(), closer As New DialogCloser(f)
            ' A server proxy with no server behind it: every call through it throws, as when the source is unreachable.
            GetType(BalanceSheetForm).GetField("_remoteServer", flags).SetValue(f, Activator.GetObject(GetType(RemoteClass.RemoteServer), "tcp://127.0.0.1:1/RemoteServer"))
            ' The steps of the form's Load.
            GetType(BalanceSheetForm).GetMethod("GetData", flags).Invoke(f, Nothing)
            GetType(BalanceSheetForm).GetMethod("ReloadTrees", flags).Invoke(f, Nothing)
            ' One closed window is expected: the message for the unreachable source.
            Assert.Equal(1, closer.Closed.Count)
            Dim tree As AdvancedDataGridView.TreeGridView = CType(GetType(BalanceSheetForm).GetProperty("TreeGridView1", flags).GetValue(f), AdvancedDataGridView.TreeGridView)
            ' After that message ReloadTrees still ran and left a single top node.
            Assert.Equal(1, tree.Nodes.Count)
        End Using
    End Sub
End Class
