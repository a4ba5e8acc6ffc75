''' <summary>
''' Names Frm_ConCompSelector reads its consolidation units with. The code shows none of their
''' text: table and file names are their own names, the queries are empty.
''' </summary>
Public Module ConsolidationUnits
    Public Const UNIT_DTL_FILE As String = "UNIT_DTL_FILE"
    Public Const SAW_INVALID_TABLE As String = "SAW_INVALID_TABLE"
    Public Const ConTypTxt As String = "ConTypTxt"
    Public Const sCon_Type_Saw_InValid As String = ""
    Public Const sCon_Type_Saw_Tran As String = ""
    Public Const sCon_Type_DEI As String = ""
    Public Const sCon_Type_Serv As String = ""
    ''' <summary>InitialiseConn's fourth argument, unused by the server.</summary>
    Public Const serverModeRemote As Integer = 0
    ''' <summary>The index of the table copied as the merge target.</summary>
    Public Const RWVal As Integer = 0
    ''' <summary>The table name a unit's rows are read into: the unit's name in the list.</summary>
    Public Function uniqId(ByVal item As ListViewItem) As String
        Return item.Text
    End Function
End Module
