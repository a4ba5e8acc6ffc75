''' <summary>Column and table names of the calculation data Frm_CustomCalNew rebuilds its tree from.</summary>
Public NotInheritable Class DN
    Public Const SUMTAG As String = "SUMTAG"
    Public Const TAXONOMY As String = "TAXONOMY"
    Public Const PRESENTATION As String = "PRESENTATION"
    Public Const NODE As String = "NODE"
    Public Const MAPPING As String = "MAPPING"
End Class
