Namespace Global.App
Partial Module SessionState
    ''' <summary>The values the last SetParameters call handed over, in their order.</summary>
    Public Parameters As Object()
    ''' <summary>The company, year and user the session works with.</summary>
    Public CompanyCode As Object, CompanyYear As Object, UserId As Object, UserRights As Object()

    ''' <summary>Gives each control of the form its AccessibleDescription as tooltip.</summary>
    Public Sub SetToolTip(ByVal form As Control)
        For Each c As Control In form.Controls
            If Not String.IsNullOrEmpty(c.AccessibleDescription) Then toolTip.SetToolTip(c, c.AccessibleDescription)
            SetToolTip(c)
        Next
    End Sub

    Public Sub SetParameters(ByVal ParamArray values As Object())
        Parameters = values
    End Sub

    ''' <summary>The XBRL error codes of the company database, as LoadErrorCodes read them.</summary>
    Public ErrorCodes As DataTable

    Public Sub LoadErrorCodes()
        Dim server As New RemoteClass.RemoteServer()
        ErrorCodes = WebControlCS.DataSetCodec.DecompressDataTable(server.GetDataTableNew(AppSettings.ReportSubtitle, "XBRL_Errors_Masters", AppSettings.LastMessage), 0)
    End Sub

    ''' <summary>Writes the export data set as XML to Import.xml in the program folder, for importing.</summary>
    Public Sub CreateXMLFileForImporting()
        If AppSettings.ExportData IsNot Nothing Then AppSettings.ExportData.WriteXml(IO.Path.Combine(Application.StartupPath, "Import.xml"), XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>Forgets the merged extracts of the last session.</summary>
    Public Sub ResetMergedExtracts()
        CachedResults = Nothing
    End Sub

    Public Sub ClearCommonTable(ByVal table As DataTable)
        If table IsNot Nothing Then table.Clear()
    End Sub

    Public Sub MakeCompVariables(ByVal company As Object, ByVal year As Object)
        CompanyCode = company
        CompanyYear = year
    End Sub

    Public Sub MakeUserVariables(ByVal user As Object, ByVal ParamArray rights As Object())
        UserId = user
        UserRights = rights
    End Sub

    Public Sub FreeUserVariables()
        UserId = Nothing
        UserRights = Nothing
    End Sub

    ''' <summary>
    ''' The names of the current tag set and scheme come from the taxonomy data, which is not in
    ''' the source: the values handed in stay as they are.
    ''' </summary>
    Public Sub GetCurrentTagCodeandScheme(ByVal kind As Integer, ByRef scheme As String, ByRef template As String, ByRef current As String, ByRef defaultName As String, ByVal filter As String)
    End Sub
End Module
End Namespace
