Imports System.IO
Imports RemoteClass
Imports WebControlCS
Imports Xunit

''' <summary>
''' Covers data calls on connection keys from Connect: parameterised writes in both encodings, reads
''' as DataSet, DataTable, scalar and compressed table, the year-creation and upgrade jobs, and
''' repair.
''' </summary>
Public Class DatabaseJobsTests
    Inherits ServerFolder

    <Fact>
    Public Sub CompanyDatabase_WritesWithParametersAndReadsBack()
        If RanInServerFolder() Then Return
        MakeDb("Database(2015)\Comp1.mdb", "Template")
        Dim con As String = Connect("Database(2015)\Comp1.mdb")
        Dim msg As String = ""
        ' Parameters travel as four parallel ArrayLists of names, values, OleDbType codes and
        ' sizes. They are indexed alike, with one entry per "?" in the SQL, in order.
        Dim p As New ArrayList From {New ArrayList From {"@Id", "@Flag"}, New ArrayList From {7, "A"},
                                     New ArrayList From {OleDbType.Integer, OleDbType.VarChar}, New ArrayList From {0, 255}}
        ' ExecuteNonQueryNew takes the list packed into bytes by GetArrListByte and returns the
        ' affected row count, which is 1 for one insert.
        Assert.Equal(1, CInt(Server.ExecuteNonQueryNew(con, "Insert into CompanyMas (Id, Flag_C1) values (?, ?)", msg, ConvertinByte.GetArrListByte(p))))
        ' Only the values list is replaced, so names, types and sizes carry over.
        ' ExecuteNonQuery2017 takes the ArrayList itself rather than packed bytes.
        p(1) = New ArrayList From {8, "B"}
        Assert.Equal(1, CInt(Server.ExecuteNonQuery2017(con, "Insert into CompanyMas (Id, Flag_C1) values (?, ?)", msg, p)))
        Assert.Equal("", msg)

        Dim ds As DataSet = Nothing
        ' The table inside ds takes the name given as the last argument and is read back by that
        ' name. With rows ordered by Id, Rows(1) is the Id 8 row.
        Server.GetDataSet(con, "Select * from CompanyMas order by Id", msg, ds, "CompanyMas")
        Assert.Equal("B", CStr(ds.Tables("CompanyMas").Rows(1)("Flag_C1")))
        Dim dt As DataTable = Nothing
        Server.GetDataTable(con, "Select Id from CompanyMas where Flag_C1='B'", msg, dt)
        Assert.Equal(8, CInt(dt.Rows(0)(0)))
        Dim one As New ArrayList From {New ArrayList From {"@Flag"}, New ArrayList From {"A"}, New ArrayList From {OleDbType.VarChar}, New ArrayList From {255}}
        Assert.Equal(7, CInt(Server.executeScalarNew(con, "Select Id from CompanyMas where Flag_C1=?", msg, ConvertinByte.GetArrListByte(one))))
        ' GetDataTableNew returns the table in compressed form. DecompressDataTable with 0
        ' rebuilds it, here holding both inserted rows.
        Dim packed As DataTable = DataSetCodec.DecompressDataTable(Server.GetDataTableNew(con, "Select * from CompanyMas", msg), 0)
        Assert.Equal(2, packed.Rows.Count)
    End Sub

    <Fact>
    Public Sub UnregisteredConnection_IsReportedNotRun()
        If RanInServerFolder() Then Return
        Dim msg As String = ""
        ' This connection string was never registered through InitialiseConn, so the statement is
        ' not run and msg reports "NoConnectionAvailable".
        Server.ExecuteNonQueryNew("provider=none;data source=nowhere.mdb", "Delete from CompanyMas", msg)
        Assert.Equal("NoConnectionAvailable", msg)
    End Sub

    <Fact>
    Public Sub CreateCompAndCopyTables_MakesTheYearFromTemplateAndCarriesLastYear()
        If RanInServerFolder() Then Return
        MakeDb("Database\Template(2016).mdb", "Template")
        ' The 2015 file gets one CompanyMas row with Flag_C1 '1' and two NewNotesTagging rows.
        ' Only the '^^Taxonomy^^' row is expected to carry into 2016.
        MakeDb("Database(2015)\Comp1.mdb", "Template",
               "Insert into CompanyMas (Id, Flag_C1) values (1, '1')",
               "Insert into NewNotesTagging (ElementName, Data, YYear) values ('^^Taxonomy^^', 'ci', 2015)",
               "Insert into NewNotesTagging (ElementName, Data, YYear) values ('Other', 'x', 2015)")

        ' Comp1 for 2016 is built from Template(2016).mdb plus the 2015 data. CompanyMas comes
        ' across whole, NewNotesTagging keeps only the taxonomy row with YYear moved to 2016, and
        ' the 2015 Flag_C1 is set to '0'.
        Server.CreateCompAndCopyTables("Comp1", "2016")

        Assert.Equal(1, Query("Database(2016)\Comp1.mdb", "Select * from CompanyMas").Rows.Count)
        Dim tax As DataTable = Query("Database(2016)\Comp1.mdb", "Select * from NewNotesTagging")
        Assert.Equal(1, tax.Rows.Count)
        Assert.Equal(2016, CInt(tax.Rows(0)("YYear")))
        Assert.Equal("0", CStr(Query("Database(2015)\Comp1.mdb", "Select Flag_C1 from CompanyMas").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub LoginUpgrades_AddTheMissingSettingsTables()
        If RanInServerFolder() Then Return
        MakeDb("Database\Comp1.mdb", "Template")
        MakeDb("Database\Template(2012).mdb", "Template")
        MakeDb("Database(2012)\Comp1.mdb", "Template")
        Dim con As String = Connect("Database(2012)\Comp1.mdb")
        Dim msg As String = ""

        ' The upgrades run in the order 2011, 2012, common. Together they leave msg empty, add the
        ' TableRefresh table and leave AdvanceSetting with exactly one row.
        Server.UpdateDatabase2011(con, 1, msg)
        Server.UpdateDatabase2012(con, msg)
        Server.UpdateDatabaseCommon(con, msg, "2012")

        Assert.Equal("", msg)
        Assert.True(Server.TableExistOrNot("TableRefresh", con))
        Assert.Equal(1, Query("Database(2012)\Comp1.mdb", "Select * from AdvanceSetting").Rows.Count)

        ' 2015 on refreshes DesignationMas from Template(2015).mdb; with none there the company's rows stay.
        MakeDb("Database(2015)\Comp1.mdb", "Template", "Delete from DesignationMas",
               "Insert into DesignationMas (Id, DesignationCode, Designation) values (1, 1, 'Director')",
               "Insert into DesignationMas (Id, DesignationCode, Designation) values (2, 2, 'Manager')")
        Server.UpdateDatabaseCommon(Connect("Database(2015)\Comp1.mdb"), msg, "2015")
        Assert.Equal(2, Query("Database(2015)\Comp1.mdb", "Select * from DesignationMas").Rows.Count)
    End Sub

    <Fact>
    Public Sub RepairDatabase_CompactsInPlaceAndKeepsTheData()
        If RanInServerFolder() Then Return
        MakeDb("Database(2015)\Comp1.mdb", "Template", "Insert into CompanyMas (Id, Flag_C1) values (3, 'kept')")
        Dim err As String = ""

        ' The call takes a bare file name and a year, so "Comp1.mdb" with 2015 names
        ' Database(2015)\Comp1.mdb. Success is reported through err, the row survives, and no
        ' OldComp1.mdb is left beside the file.
        Assert.True(Server.RepairDatabase("Comp1.mdb", err, 2015))

        Assert.Equal("Database Repaired Successfully", err)
        Assert.Equal("kept", CStr(Query("Database(2015)\Comp1.mdb", "Select Flag_C1 from CompanyMas where Id=3").Rows(0)(0)))
        Assert.False(File.Exists(Root & "\Database(2015)\OldComp1.mdb"))
    End Sub
End Class
