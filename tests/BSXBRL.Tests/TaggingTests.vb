Imports System.Windows.Forms
Imports System.IO
Imports BSXBRL
Imports Xunit

' Windows Forms under Mono must not be driven from two test threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Financial and notes tagging (issue 12): the notes-tagging window saves an element's note text.</summary>
Public Class TaggingTests
    ''' <summary>A company database holding one element with its note, and the program's connection to it.</summary>
    Private Shared Function NotesDatabase() As String
        ' A fresh GUID in the file name keeps every call on its own database.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "c1notes" & Guid.NewGuid().ToString("N") & ".mdb")
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path
        File.WriteAllBytes(path, New Byte() {}) ' an empty file is an empty database to the Jet stand-in
        Using con As New OleDbConnection(conStr)
            con.Open()
            ' Elements_Master starts with two notes and Element_History starts empty. That way any
            ' history row found later was written by SaveData.
            For Each sql As String In {"CREATE TABLE Elements_Master (ElementName TEXT(100), Data MEMO)",
                                       "CREATE TABLE Element_History (ElementName TEXT(100), Data MEMO)",
                                       "INSERT INTO Elements_Master VALUES ('RevenueNote', 'old text')",
                                       "INSERT INTO Elements_Master VALUES ('CashNote', 'cash text')"}
                Call New OleDbCommand(sql, con).ExecuteNonQuery()
            Next
        End Using
        ' The window reaches its database through the connection the program keeps in AppSettings.ReportSubtitle.
        Dim key As String = ""
        ' key is passed to InitialiseConn before it is stored, so the window uses whatever value
        ' the call leaves in it.
        Call New RemoteClass.RemoteServer().InitialiseConn(key, conStr, Application.StartupPath)
        GetType(frm_NotesTagging).Assembly.GetType("App.AppSettings").GetField("ReportSubtitle").SetValue(Nothing, key)
        Return conStr
    End Function

    ''' <summary>
    ''' Each query opens its own connection and returns the first column of the first row. End Using
    ''' closes the connection before the next check runs.
    ''' </summary>
    Private Shared Function Scalar(conStr As String, sql As String) As Object
        Using con As New OleDbConnection(conStr)
            con.Open()
            Return New OleDbCommand(sql, con).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub SaveDataStoresTheNoteAndKeepsItsHistory()
        Dim conStr As String = NotesDatabase()
        Using f As New frm_NotesTagging()
            ' SaveData reports whether the save succeeded through its Boolean result.
            Assert.True(f.SaveData("RevenueNote", "<p>Revenue from operations</p>"))
        End Using
        ' Passing conStr closes the program's connection to this particular database before it is
        ' read back.
        Call New RemoteClass.RemoteServer().CloseConnections(conStr)
        Assert.Equal("<p>Revenue from operations</p>", Scalar(conStr, "SELECT Data FROM Elements_Master WHERE ElementName = 'RevenueNote'"))
        ' CashNote must keep its text, because only the named element is updated.
        Assert.Equal("cash text", Scalar(conStr, "SELECT Data FROM Elements_Master WHERE ElementName = 'CashNote'"))
        ' Element_History started empty, so any row found here was added by SaveData.
        Assert.Equal("<p>Revenue from operations</p>", Scalar(conStr, "SELECT Data FROM Element_History WHERE ElementName = 'RevenueNote'"))
    End Sub

    ''' <summary>A taxonomy database of the program folder (variant file name) holding the given elements.</summary>
    Private Shared Sub TaxonomyDatabase(ByVal file As String, ParamArray rows As String())
        ' The file is placed in the StartUp.Pjt_Name folder. WriteAllBytes overwrites a file left
        ' there by an earlier run.
        Dim path As String = IO.Path.Combine(StartUp.Pjt_Name, file)
        IO.File.WriteAllBytes(path, New Byte() {})
        ' The connection string is InvestConnect with the file path appended.
        Using con As New OleDbConnection(StartUp.InvestConnect & path)
            con.Open()
            ' tbl_Domain is created but left without rows.
            Call New OleDbCommand("CREATE TABLE tbl_Element (Ele_ID INTEGER, Ele_Parent INTEGER, Ele_DisplayLabel TEXT(100), Ele_StandardLabel TEXT(100), Ele_DataType TEXT(50))", con).ExecuteNonQuery()
            Call New OleDbCommand("CREATE TABLE tbl_Domain (Dom_ID INTEGER, Dom_Label TEXT(100))", con).ExecuteNonQuery()
            For Each r As String In rows
                ' Each row string supplies the first four columns, and the data type 'monetary' is
                ' appended as the fifth.
                Call New OleDbCommand("INSERT INTO tbl_Element VALUES (" & r & ", 'monetary')", con).ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Joins the first-cell texts with commas and puts each node's children in parentheses,
    ''' recursing. Assets with child Cash, followed by Liabilities, gives
    ''' "Assets(Cash),Liabilities".
    ''' </summary>
    Private Shared Function TreeText(ByVal nodes As IEnumerable) As String
        Return String.Join(",", nodes.Cast(Of AdvancedDataGridView.TreeGridNode)().Select(Function(n) CStr(n.Cells(0).Value) & If(n.Nodes.Count > 0, "(" & TreeText(n.Nodes) & ")", "")))
    End Function

    <Fact>
    Public Sub TaxonomyTreeIsBuiltFromTheElementTableAndReloadsForTheChosenVariant()
        ' Ele_Parent 0 marks a top-level element. Cash has Ele_Parent 1, which puts it under
        ' Assets.
        TaxonomyDatabase("Taxonomy.mdb", "1, 0, 'Assets', 'Assets'", "2, 1, 'Cash', 'Cash and bank'", "3, 0, 'Liabilities', 'Liabilities'")
        TaxonomyDatabase("Taxonomy_CI.mdb", "5, 0, 'Equity', 'Equity'")
        Using f As New frm_Taxonomy()
            f.GetData()
            Dim tree = CType(f.Controls.Find("tgv_Taxonomy", True)(0), AdvancedDataGridView.TreeGridView)
            Assert.Equal("Assets(Cash),Liabilities", TreeText(tree.Nodes))
            ' The node's Tag is an ElementNode that carries Ele_ID, which is 2 for Cash.
            Assert.Equal(2, CType(tree.Nodes(0).Nodes(0).Tag, ElementNode).Id)
            ' Checking rdb_CI is expected to reload the tree from Taxonomy_CI.mdb, whose only
            ' element is Equity.
            CType(f.Controls.Find("rdb_CI", True)(0), RadioButton).Checked = True
            Assert.Equal("Equity", TreeText(tree.Nodes))
        End Using
    End Sub

    <Fact>
    Public Sub TheCiVariantButtonCanBeClicked()
        Using f As New frm_Taxonomy()
            Dim box As Control = f.Controls.Find("GroupBox1", True)(0)
            Dim ci As Control = box.Controls("rdb_CI")
            ' The point 4 pixels in from rdb_CI's left edge, at half its height, is given in the
            ' group box's coordinates.
            Dim circle As New Drawing.Point(ci.Left + 4, ci.Top + ci.Height \ 2)
            Assert.True(box.ClientRectangle.Contains(circle))
            ' The point must lie inside the box and hit-test to rdb_CI itself, not to some other
            ' control covering it.
            Assert.Same(ci, box.GetChildAtPoint(circle))
        End Using
    End Sub
End Class
