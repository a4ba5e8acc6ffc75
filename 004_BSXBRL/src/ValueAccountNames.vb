''' <summary>
''' The value-account table Frm_ShowDetails2013 reads a node's amounts and footnotes from, and its
''' columns; each name is its own. Nothing in the code gives the filing indicator's two values;
''' they are two distinct numbers, current year and prior year.
''' </summary>
Public Module ValueAccountNames
    Public Const strValueAccount As String = "ValueAccount"
    Public Const strContextRef As String = "ContextRef"
    Public Const strGoogleAccountKey As String = "GoogleAccountKey"
    Public Const strGoogleAccountValue As String = "GoogleAccountValue"
    Public Const strGoogleContextRef As String = "GoogleContextRef"
    Public Const strSummaryFootnote As String = "SummaryFootnote"
    Public Const strFilingIndicator As String = "FilingIndicator"
    Public Const strAccountKey As String = "AccountKey"
    Public Const strYYYY As String = "YYYY"
    Public Const strAccountTitle As String = "AccountTitle"
    Public Const strAccountName As String = "AccountName"
    Public Const strAccountName_X As String = "AccountName_X"
    Public Const cnsST As Integer = 0
    Public Const pyST As Integer = 1
    ''' <summary>The unit amounts are shown in: 0 and 1 are units, anything else thousands.</summary>
    Public CheckUnit_XBRL As Integer = 0

    ''' <summary>The text with each single quote doubled, for a quoted filter literal.</summary>
    Public Function ReplaceSpecialWords(ByVal text As String) As String
        Return Replace(text, "'", "''")
    End Function
End Module
