''' <summary>
''' Names Frm_ShowDetailsConsolidation reads its consolidation tables by. Each table, column and
''' value name is its own name; no other code gives another value for them.
''' </summary>
Public NotInheritable Class enm_xBRLartifacts
    Public Const tblConsolidationMember As String = "tblConsolidationMember"
    Public Const tblMatrix As String = "tblMatrix"
    Public Const conScenario As String = "conScenario"
    Public Const conProvisionalNonProvisional As String = "conProvisionalNonProvisional"
End Class

Public NotInheritable Class enm_CommonFields
    Public Const ConceptHead As String = "ConceptHead"
    Public Const BranchName As String = "BranchName"
    Public Const Value As String = "Value"
    Public Const SegmentId As String = "SegmentId"
End Class

Public NotInheritable Class enm_ScenarioCnt
    Public Const Previous As String = "Previous"
    Public Const Current As String = "Current"
End Class

Public NotInheritable Class enm_PostPre
    Public Const Pre As String = "Pre"
    Public Const Post As String = "Post"
End Class

Public NotInheritable Class enm_Consoli
    Public Const Redeemable As String = "Redeemable"
    Public Const NonRedeemable As String = "NonRedeemable"
End Class

Public NotInheritable Class enm_ArtifactConstants
    Public Const conNameSpaceSeparatorTag As String = "conNameSpaceSeparatorTag"
End Class

''' <summary>Levels of rounding, numbered as frm_TagTrial's cmb_LvlOfRounding lists them.</summary>
Public Enum enm_RptLvl
    Thousand = 4
    Million = 7
End Enum
