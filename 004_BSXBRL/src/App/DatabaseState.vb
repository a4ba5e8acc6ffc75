Imports BSXBRL
Imports System.Data.Odbc

Namespace Global.App
Module DatabaseState
    ''' <summary>
    ''' These settings are read once, on first use of this module.
    ''' </summary>
    Public Counter As Integer = CInt(ManifestKeyHolder.GetInt(123404))
    Private odbcConnection As OdbcConnection
    ''' <summary>
    ''' Any nonzero value reads as True.
    ''' </summary>
    Private optionFlag As Boolean = CBool(ManifestKeyHolder.GetInt(123408))
    Private templateFolder As String = ManifestDataHolder.GetString2(166259) ' folder ที่จะเอา tplt ไปใส่
    ''' <summary>The Tally ODBC data source on this machine (Tally's own DSN for its port 9000).</summary>
    Public Function GetOdbcConnectionString() As String
        Return "DSN=TallyODBC_9000"
    End Function

    ''' <summary>True when the Tally ODBC connection opens (kept open for the next call).</summary>
    Public Function IsConnected() As Boolean
        Try
            If odbcConnection Is Nothing Then odbcConnection = New OdbcConnection(GetOdbcConnectionString())
            If odbcConnection.State <> ConnectionState.Open Then odbcConnection.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Tally's list of accounts (groups and ledgers) as XML, from its XML server on this machine.</summary>
    Public Function GetMasterXml(ByVal explode As Boolean, ByVal fromDate As String, ByVal toDate As String) As String
        Return ExportFromTally("List of Accounts", explode, fromDate, toDate)
    End Function

    ''' <summary>Tally's trial balance as XML, from its XML server on this machine.</summary>
    Public Function GetTrialXml(ByVal explode As Boolean, ByVal fromDate As String, ByVal toDate As String) As String
        Return ExportFromTally("Trial Balance", explode, fromDate, toDate)
    End Function

    Private Function ExportFromTally(ByVal report As String, ByVal explode As Boolean, ByVal fromDate As String, ByVal toDate As String) As String
        Dim vars As String = "<SVEXPORTFORMAT>$$SysName:XML</SVEXPORTFORMAT><EXPLODEFLAG>" & If(explode, "Yes", "No") & "</EXPLODEFLAG>"
        If fromDate <> "" Then vars &= "<SVFROMDATE>" & fromDate & "</SVFROMDATE>"
        If toDate <> "" Then vars &= "<SVTODATE>" & toDate & "</SVTODATE>"
        Try
            Using client As New System.Net.WebClient()
                Return client.UploadString("http://localhost:9000", "<ENVELOPE><HEADER><TALLYREQUEST>Export Data</TALLYREQUEST></HEADER><BODY><EXPORTDATA><REQUESTDESC><REPORTNAME>" & report & "</REPORTNAME><STATICVARIABLES>" & vars & "</STATICVARIABLES></REQUESTDESC></EXPORTDATA></BODY></ENVELOPE>")
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module
End Namespace
