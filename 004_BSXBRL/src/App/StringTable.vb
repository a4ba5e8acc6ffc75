Imports BSXBRL
Namespace Global.App
Friend Module StringTable
    ''' <summary>
    ''' Every entry is Private, so only code inside this module can read it.
    ''' </summary>
    Private Bc As String = "bc"
    Private Quotes As String = "Quotes"
    Private Huf20 As String = "huf20"
    Private Huf24 As String = "huf24"
    Private Pgk7 As String = "pgk7"
    Private Le As String = "le"
    Private Aerw As String = "aerw"
    Private XiebiAi As String = "xiebi_ai"
    Private Drp1 As String = "DRP1"
    Private HcSertPage As String = "_HC_sert1.asp"
    ''' <summary>
    ''' The folder entries end with a backslash, so a file name can be appended directly to form a
    ''' path.
    ''' </summary>
    Private EdinetZipFolder As String = "EDINETZIP\"
    Private PublicDocFolder As String = "PublicDoc\"
    ''' <summary>
    ''' A PAN: five capitals, four digits, one capital. "ABCDE1234F" passes; "abcde1234f" and
    ''' nine-character values fail. FrmDirectorList.IsValidPAN uses this rule.
    ''' </summary>
    Public Function IsValidPan(ByVal pan As String) As Boolean
        Return New System.Text.RegularExpressions.Regex("^[A-Z]{5}[0-9]{4}[A-Z]$").IsMatch(pan)
    End Function
    Public Function PanValidation(ByVal pan As String) As Boolean
        Return IsValidPan(pan)
    End Function

End Module
End Namespace
