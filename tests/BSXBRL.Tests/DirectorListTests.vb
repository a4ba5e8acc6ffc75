Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports BSXBRL
Imports Xunit

''' <summary>Director list: saving the fetched company address to the company database.</summary>
Public Class DirectorListTests
    <Fact>
    Public Sub SavedAddressTakesTheFetchedCompanyState()
        ' GetTempPath ends with a separator, so folder & file forms a valid path. The form gets
        ' only the file name in str_DBName and the folder through ReportFileName.
        Dim folder As String = Path.GetTempPath()
        Dim file As String = "c5dir" & Guid.NewGuid().ToString("N") & ".mdb"
        Dim conStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & folder & file
        IO.File.WriteAllBytes(folder & file, New Byte() {}) ' an empty file is an empty database to the Jet stand-in
        Using con As New OleDbConnection(conStr)
            con.Open()
            Call New OleDbCommand("CREATE TABLE Company_Master (Company_Name TEXT(100), Address1 TEXT(200), City TEXT(50), District TEXT(50), State TEXT(50), Country TEXT(50), PostalCode TEXT(10), IsPrivate INTEGER, StateCode TEXT(10), Flag4 INTEGER)", con).ExecuteNonQuery()
            Call New OleDbCommand("INSERT INTO Company_Master VALUES ('Old', 'Old street', 'Old city', '', 'Old state', '', '', 0, '0', 0)", con).ExecuteNonQuery()
        End Using

        ' The form holds text boxes that can't be built here, so the save runs on an unbuilt instance.
        Dim t As Type = GetType(FrmDirectorList)
        ' GetUninitializedObject runs no constructor and sets no fields, so every field the save
        ' reads is set by hand below.
        Dim f As Object = FormatterServices.GetUninitializedObject(t)
        t.GetField("rs", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, New RemoteClass.RemoteServer())
        t.GetField("str_DBName", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, file)
        Dim settings As Type = t.Assembly.GetType("App.AppSettings")
        settings.GetField("ReportFileName").SetValue(Nothing, folder)
        settings.GetField("ReportSnapshot").SetValue(Nothing, Nothing)
        ' Builds the DetailTable in AppSettings whose columns the row below fills.
        t.GetMethod("FillDataSet", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        Dim detail As DataTable = CType(settings.GetField("DetailTable").GetValue(Nothing), DataTable)
        Dim row As DataRow = detail.NewRow()
        row("DirectorDocs_CIN") = "U72200OR2009PTC123456"
        row("DirectorDocs_COMPANY_NAME") = "Acme Private Limited"
        row("Company_CITY") = "Cuttack"
        row("Company_District") = "Cuttack"
        ' The row says "ORISSA" but the table is expected to hold "Odisha", so the save maps the
        ' fetched state name. Class "Private" is expected to become IsPrivate 1.
        row("Company_STATE") = "ORISSA"
        row("Company_Country") = "India"
        row("Company_PINCODE") = "753001"
        row("Company_Class") = "Private"
        row("Address") = "1 Link Road"
        detail.Rows.Add(row)

        t.GetMethod("SaveCompanyAddress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        ' Releases the connection the save held on conStr, so the check below reads what was
        ' committed to the file.
        Call New RemoteClass.RemoteServer().CloseConnections(conStr)

        Using con As New OleDbConnection(conStr)
            con.Open()
            Dim r As OleDbDataReader = New OleDbCommand("SELECT Company_Name, City, State, IsPrivate FROM Company_Master", con).ExecuteReader()
            Assert.True(r.Read())
            Assert.Equal("Acme Private Limited", CStr(r(0)))
            Assert.Equal("Cuttack", CStr(r(1)))
            Assert.Equal("Odisha", CStr(r(2)))
            Assert.Equal(1, CInt(r(3)))
        End Using
    End Sub

    <Fact>
    Public Sub SaveCheckStopsOnARowLeftOnTheSelectItem()
        Dim t As Type = GetType(FrmDirectorList)
        Dim f As Object = FormatterServices.GetUninitializedObject(t)
        Dim grid As New GenericDataGridView.GenericDataGridView()
        For i As Integer = 0 To 4
            grid.Columns.Add("c" & i, "c" & i)
        Next
        ' Five cells in column order; the last cell is left at "--Select--", which must make
        ' validatedata return False.
        grid.Rows.Add(True, "12345678", "A B", "", "--Select--")
        t.GetProperty("gdv_DirList", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, grid)
        Assert.False(CBool(t.GetMethod("validatedata", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)))
    End Sub

    <Fact>
    Public Sub ShareCapitalSaveShowsTheErrorThatStopsTheInsert()
        ' The form holds WebTextBoxes, which can't be built here; on the unbuilt form the insert fails while it is built.
        Dim t As Type = GetType(Frm_Detailsofsharecapital)
        Dim f As Object = FormatterServices.GetUninitializedObject(t)
        Using closer As New DialogCloser()
            ' Type.EmptyTypes picks the parameterless overload. Closed.Count of exactly one means
            ' a single error message is shown, not a cascade.
            t.GetMethod("SaveShareCapital", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing).Invoke(f, Nothing)
            Assert.Single(closer.Closed)
        End Using
    End Sub
End Class
