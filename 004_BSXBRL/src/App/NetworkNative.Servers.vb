Namespace Global.App
Partial Friend Module NetworkNative
    ''' <summary>Lists the SQL Server instances the network announces into the combo box; gives their count.</summary>
    Public Function getListSQLServer(ByVal target As ComboBox) As Object
        target.Items.Clear()
        Try
            For Each row As DataRow In System.Data.Sql.SqlDataSourceEnumerator.Instance.GetDataSources().Rows
                Dim name As String = CStr(row("ServerName"))
                If Not IsDBNull(row("InstanceName")) AndAlso CStr(row("InstanceName")) <> "" Then name &= "\" & CStr(row("InstanceName"))
                target.Items.Add(name)
            Next
        Catch ex As Exception
        End Try
        Return target.Items.Count
    End Function
End Module
End Namespace
