Imports System.Windows.Forms
Imports BSXBRL
Imports Xunit

''' <summary>The list of mandatory elements the Word screen opens (issue 15).</summary>
Public Class MandatoryElementTests
    <Fact>
    Public Sub MandatoryListShowsEachElementAndMarksTheMandatedOnes()
        ' GetMandateList is given only these two columns: ElementName, and FormulaArgment holding
        ' a text followed by a space and one of the two ConstString markers.
        Dim t As New DataTable
        t.Columns.Add("ElementName") : t.Columns.Add("FormulaArgment")
        ' The quality-marked row comes first, so the assertions check that a row following an
        ' unmarked one is still coloured. Items keep table order rather than ElementName order:
        ' "102" stays first and "101" (Revenue) second.
        t.Rows.Add("102", "Assets " & ConstString.XBRLElementQuanlity)
        t.Rows.Add("101", "Revenue " & ConstString.XBRLElementMandate)
        Using f As New Frm_WhetherMandatory()
            ' The DialogCloser closes any window the fill raises, so the call cannot block the
            ' test. The ListView is read only after the closer is disposed.
            Using New DialogCloser(f)
                f.GetMandateList(t.DefaultView)
            End Using
            ' Find with True searches nested controls, and (0) takes the first match. If no
            ' control is named Lst_Mandatory, the indexing throws.
            Dim items = CType(f.Controls.Find("Lst_Mandatory", True)(0), ListView).Items
            Assert.Equal(2, items.Count)
            ' An element with only the quality marker has no third column; the mandated one after it
            ' is still coloured.
            Assert.Equal(2, items(0).SubItems.Count)
            ' SubItems(1) is expected to hold the formula text with its trailing space and marker
            ' removed, so "Revenue " & XBRLElementMandate shows as "Revenue".
            Assert.Equal("Revenue", items(1).SubItems(1).Text)
            ' Coral on the first sub-item is the sign the test looks for that the element is
            ' mandated.
            Assert.Equal(Drawing.Color.Coral, items(1).SubItems(0).ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub DesignLabelOfANewRoleIsInsertedIntoItsOwnColumns()
        ' A fresh GUID in the name gives each run its own database file, so repeated or parallel
        ' runs never share rows.
        Dim mdb As String = IO.Path.Combine(IO.Path.GetTempPath(), "g4lbl" & Guid.NewGuid().ToString("N") & ".mdb")
        IO.File.WriteAllBytes(mdb, New Byte() {}) ' an empty file is an empty database to the Jet stand-in
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb
        Using con As New OleDbConnection(conStr)
            con.Open()
            ' The label table has exactly the three columns the save is expected to fill, in the
            ' order the final SELECT reads them back.
            Call New OleDbCommand("CREATE TABLE label (uid TEXT(50), lbl TEXT(255), roleuri TEXT(255))", con).ExecuteNonQuery()
        End Using
        ' The form holds controls that can't be built here, so the save runs on an unbuilt instance.
        Dim t As Type = GetType(Frm_Design)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' GetUninitializedObject runs no constructor, so every field is Nothing. Each field the
        ' save touches has to be set by reflection before SaveNodeRecord is invoked.
        Dim f As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(t)
        Dim cached As New DataSet
        ' The cached label table has a roleuri column but no rows, so the role passed to the save
        ' matches nothing already cached.
        cached.Tables.Add("label").Columns.Add("roleuri")
        t.GetField("_dataSet", flags).SetValue(f, cached)
        t.GetField("_remoteServer", flags).SetValue(f, New RemoteClass.RemoteServer())
        t.GetField("strPassword", flags).SetValue(f, Application.StartupPath)
        ' LabelTable is a non-public nested type. Passing True to CreateInstance lets its
        ' non-public constructor be used.
        t.GetField("ta_lbl", flags).SetValue(f, Activator.CreateInstance(t.GetNestedType("LabelTable", flags), True))
        ' App.AppSettings is reached by name through the form's assembly. Its shared
        ' ConnectionString ends at "Data Source=" and SourcePath carries the temp file.
        Dim settings As Type = t.Assembly.GetType("App.AppSettings")
        settings.GetField("ConnectionString").SetValue(Nothing, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=")
        settings.GetField("SourcePath").SetValue(Nothing, mdb)
        ' The arguments are uid, label and role in that order, matching the columns asserted
        ' below. CBool unboxes the Boolean result the save returns.
        Assert.True(CBool(t.GetMethod("SaveNodeRecord", flags).Invoke(f, {"u1", "Net worth", "http://role/1"})))
        ' The server is asked to close its connections for this lower-cased connection string
        ' before the same file is opened again for reading.
        Call New RemoteClass.RemoteServer().CloseConnections(conStr.ToLower())
        Using con As New OleDbConnection(conStr)
            con.Open()
            Dim r As OleDbDataReader = New OleDbCommand("SELECT uid, lbl, roleuri FROM label", con).ExecuteReader()
            Assert.True(r.Read())
            ' Only one Read is made, so the first row is compared column by column and any further
            ' row goes unchecked.
            Assert.Equal({"u1", "Net worth", "http://role/1"}, {CStr(r(0)), CStr(r(1)), CStr(r(2))})
            r.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AddedElementKeepsItsPathInElementIdAndNotInTheBalanceIndicator()
        ' The same unique temp-file pattern keeps this database apart from every other test's.
        Dim mdb As String = IO.Path.Combine(IO.Path.GetTempPath(), "g5elm" & Guid.NewGuid().ToString("N") & ".mdb")
        IO.File.WriteAllBytes(mdb, New Byte() {})
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb
        Using con As New OleDbConnection(conStr)
            con.Open()
            For Each table As String In {"Elements", "Dimensions"}
                ' Elements and Dimensions get identical schemas, so one query shape reads both
                ' below. Id is AUTOINCREMENT, so inserts may leave it out.
                Call New OleDbCommand("CREATE TABLE " & table & " (Id AUTOINCREMENT, dispName TEXT(255), ParentName TEXT(255), LabelName TEXT(255), DataType TEXT(50), BalanceType TEXT(50), PeriodType TEXT(50), RoleName TEXT(255), SubstitutionGroup INTEGER, IsExist BIT, BalanceIndicator INTEGER, ElementId TEXT(255), Abstract TEXT(255))", con).ExecuteNonQuery()
            Next
        End Using
        ' The form holds WebTextBoxes, whose own constructor stops on hidden values, so the save runs on an
        ' unbuilt instance given plain-built boxes and the trees.
        Dim t As Type = GetType(frm_AddElement1)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' No constructor runs, so none of the form's controls exist until the loop below supplies
        ' them.
        Dim f As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(t)
        ' Names starting with "txt" become WebTextBoxes. The rest are built from the declared type
        ' of the form property of the same name, which must have a public parameterless
        ' constructor.
        For Each name As String In {"txt_DisplayName", "txt_ParentName", "txt_LabelName", "txt_RoleName", "cmb_DataType", "cmb_BalType", "cmb_PeriodType", "RadBtn_Add", "RadBtn_Sub", "Chk_Abs"}
            Dim box As Object
            If name.StartsWith("txt") Then
                ' The WebTextBox is allocated without its own constructor, and then only TextBox's
                ' parameterless constructor is run on that instance, giving a working text box.
                box = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Microsoft.Web.WebUtil.WebTextBox))
                GetType(TextBox).GetConstructor(Type.EmptyTypes).Invoke(box, Nothing)
            Else
                box = Activator.CreateInstance(t.GetProperty(name, flags).PropertyType)
            End If
            ' Each control is written into the field "_" & name, not through the property, so the
            ' form's property setter never runs.
            t.GetField("_" & name, flags).SetValue(f, box)
        Next
        ' Only the display name is filled. "Sales" appears in both expected ElementId paths
        ' asserted below.
        CType(t.GetField("_txt_DisplayName", flags).GetValue(f), Control).Text = "Sales"
        Dim tree As New TreeView
        ' Revenue sits under Root, so its path from the selected node runs up to Root.
        Dim selected As TreeNode = tree.Nodes.Add("Root").Nodes.Add("Revenue")
        selected.Tag = New ArrayList From {1, "Rev", 0, "role", "Revenue", "credit", "duration"}
        ' The selected node's Tag is the ArrayList the save reads for the chosen element.
        tree.SelectedNode = selected
        Dim dims As New TreeView
        dims.Nodes.Add("Root")
        t.GetField("mapTree", flags).SetValue(f, tree)
        ' The dimension tree holds only a Root node.
        t.GetField("labelTree", flags).SetValue(f, dims)
        t.GetField("Conn", flags).SetValue(f, New OleDbConnection(conStr))
        Try
            t.GetMethod("Load_To_DataTable", flags).Invoke(f, Nothing)
        Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is NullReferenceException
            ' Closing the unbuilt form at the end fails; the rows are written by then.
        End Try
        Using con As New OleDbConnection(conStr)
            con.Open()
            ' Each pair is a table and its expected ElementId. Elements expects
            ' Revenue\RevenueAbstract\Sales\Root and Dimensions expects Revenue\Sales\Root; both
            ' end at the Root node.
            For Each row As String() In {New String() {"Elements", "Revenue\RevenueAbstract\Sales\Root"}, New String() {"Dimensions", "Revenue\Sales\Root"}}
                ' Rows are found by DataType 'stringItemType', so the save is expected to write
                ' that type even though no data-type box was given a value.
                Dim r As OleDbDataReader = New OleDbCommand("SELECT ElementId, BalanceIndicator FROM " & row(0) & " WHERE DataType = 'stringItemType'", con).ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal(row(1), CStr(r(0)))
                ' BalanceIndicator must stay 0, showing the path went into ElementId and not into
                ' this integer column.
                Assert.Equal(0, CInt(r(1)))
                r.Close()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DesignTopBorderIsDrawnInAVisibleColour()
        Dim grid As New DataGridView
        grid.Columns.Add("c", "c")
        grid.Rows.Add("33")
        Dim bmp As New Drawing.Bitmap(100, 30)
        Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            g.Clear(Drawing.Color.White)
            Dim bounds As New Drawing.Rectangle(0, 0, 80, 22)
            ' The cell bounds start at the origin and are 80 by 22, so the top border is expected
            ' along row y = 0 of the bitmap.
            Dim e As New DataGridViewCellPaintingEventArgs(grid, g, bounds, bounds, 0, 0, DataGridViewElementStates.None, "33", "33", "", grid.DefaultCellStyle, New DataGridViewAdvancedBorderStyle(), DataGridViewPaintParts.All)
            ' DrawTopBorder runs on an unbuilt form, so it must read nothing from the form's
            ' fields.
            Dim f As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Frm_Design))
            GetType(Frm_Design).GetMethod("DrawTopBorder", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {e})
        End Using
        ' (40, 0) is midway along the top edge. A bitmap cleared to white reads black there only
        ' if the border was drawn in black.
        Assert.Equal(Drawing.Color.Black.ToArgb(), bmp.GetPixel(40, 0).ToArgb())
    End Sub
End Class
