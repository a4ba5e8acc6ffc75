''' <summary>AppLocations: the note file a company keeps for one accounting year (frm_NewTagging1).</summary>
Partial Public Module AppLocations
    ''' <summary>The encrypted note is the ".hts" file the program's ReadEncFile reads and writes; the plain one ".htm".</summary>
    Public Function GetAppDataDir(ByVal companyId As String, ByVal cycle As String, ByVal encrypted As Boolean) As String
        Return GetAppDataDir() & companyId & "\" & cycle & If(encrypted, ".hts", ".htm")
    End Function
End Module
