''' <summary>
''' frm_Taxonomy's connection to a taxonomy database of the program folder, one file per variant
''' (suffix "_Taxonomy", "_Taxonomy_CI" …), and the page calls it makes while it loads.
''' </summary>
Public Module StartUp
    Public Const InvestConnect As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    ''' <summary>The folder the program runs from; InitialiseConn takes it as the startup path of the string.</summary>
    Public ReadOnly Pjt_Name As String = Application.StartupPath
    Public Const CompressLV As Integer = 0

    Public Function ConnectionMain(ByVal provider As String, ByVal folder As String, ByVal suffix As String) As String
        Return provider & folder & "\" & suffix.TrimStart("_"c) & ".mdb"
    End Function

    Public Function CheckIDRow(ByVal id As Integer) As String
        Return CStr(id)
    End Function

    ''' <summary>The form hosts no web page here: there are no page images or scripts to set, so these do nothing.</summary>
    Public Sub SetCSSImages(Optional ByVal images As Integer = 0, Optional ByVal css As Integer = 0)
    End Sub
    Public Sub WriteJS(ByVal script As String, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0)
    End Sub
End Module
