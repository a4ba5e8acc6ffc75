Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The list of mandatory elements the Word screen opens (issue 15).</summary>
Public Class MandatoryElementTests
    <Fact>
    Public Sub MandatoryListShowsEachElementAndMarksTheMandatedOnes()
        Dim t As New DataTable
        t.Columns.Add("ElementName") : t.Columns.Add("FormulaArgment")
        t.Rows.Add("102", "Assets " & ConstString.XBRLElementQuanlity)
        t.Rows.Add("101", "Revenue " & ConstString.XBRLElementMandate)
        Using f As New Frm_WhetherMandatory()
            Using New DialogCloser(f)
                f.GetMandateList(t.DefaultView)
            End Using
            Dim items = CType(f.Controls.Find("Lst_Mandatory", True)(0), ListView).Items
            Assert.Equal(2, items.Count)
            ' An element with only the quality marker has no third column; the mandated one after it
            ' is still coloured.
            Assert.Equal(2, items(0).SubItems.Count)
            Assert.Equal("Revenue", items(1).SubItems(1).Text)
            Assert.Equal(Drawing.Color.Coral, items(1).SubItems(0).ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub DesignLabelOfANewRoleIsInsertedIntoItsOwnColumns()
        Dim mdb As String = IO.Path.Combine(IO.Path.GetTempPath(), "g4lbl" & Guid.NewGuid().ToString("N") & ".mdb")
        IO.File.WriteAllBytes(mdb, New Byte() {}) ' an empty file is an empty database to the Jet stand-in
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb
        Using con As New OleDbConnection(conStr)
            con.Open()
            Call New OleDbCommand("CREATE TABLE label (uid TEXT(50), lbl TEXT(255), roleuri TEXT(255))", con).ExecuteNonQuery()
        End Using
        ' The form holds controls that can't be built here, so the save runs on an unbuilt instance.
        Dim t As Type = GetType(Frm_Design)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim f As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(t)
        Dim cached As New DataSet
        cached.Tables.Add("label").Columns.Add("roleuri")
        t.GetField("_dataSet", flags).SetValue(f, cached)
        t.GetField("_remoteServer", flags).SetValue(f, New RemoteClass.RemoteServer())
        t.GetField("strPassword", flags).SetValue(f, Application.StartupPath)
        t.GetField("ta_lbl", flags).SetValue(f, Activator.CreateInstance(t.GetNestedType("LabelTable", flags), True))
        Dim settings As Type = t.Assembly.GetType("App.AppSettings")
        settings.GetField("ConnectionString").SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=")
        settings.GetField("SourcePath").SetValue(Nothing, mdb)
        Assert.True(CBool(t.GetMethod("SaveNodeRecord", flags).Invoke(f, {"u1", "Net worth", "http://role/1"})))
        Call New RemoteClass.RemoteServer().CloseConnections(conStr.ToLower())
        Using con As New OleDbConnection(conStr)
            con.Open()
            Dim r As OleDbDataReader = New OleDbCommand("SELECT uid, lbl, roleuri FROM label", con).ExecuteReader()
            Assert.True(r.Read())
            Assert.Equal({"u1", "Net worth", "http://role/1"}, {CStr(r(0)), CStr(r(1)), CStr(r(2))})
            r.Close()
        End Using
    End Sub
End Class
