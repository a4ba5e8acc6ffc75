'
' Named constants the tagging forms (frm_TagTrial, frm_TagNotes, frm_cstmTagging) read: table, column and value names.
' Where the code shows no value, a name stands for itself.
'
''' <summary>Columns of a trial-balance child row.</summary>
Public NotInheritable Class TrialChildColumns
    Public Const Amount As String = "Amount"
    Public Const COA_ID As String = "COA_ID"
    Public Const CreditAmount As String = "CreditAmount"
    Public Const DebitAmount As String = "DebitAmount"
    Public Const Difference As String = "Difference"
    Public Const Group_Fix As String = "Group_Fix"
    Public Const IsGroupADefaultGroup As String = "IsGroupADefaultGroup"
    Public Const OriginalName As String = "OriginalName"
    Public Const Sign As String = "Sign"
End Class

''' <summary>Field names of the role and tag tables.</summary>
Public NotInheritable Class fld
    Public Const Abstract As String = "Abstract"
    Public Const Id As String = "Id"
    Public Const Label As String = "Label"
    Public Const Name As String = "Name"
    Public Const Parent_Id As String = "Parent_Id"
    Public Const RoleId As String = "RoleId"
    Public Const Tag_Id As String = "Tag_Id"
    Public Const Taxonomy_Id As String = "Taxonomy_Id"
    Public Const Value As String = "Value"
End Class

''' <summary>Table names.</summary>
Public NotInheritable Class tbl
    Public Const tbl_Role As String = "tbl_Role"
    Public Const tbl_TagDetails As String = "tbl_TagDetails"
End Class

''' <summary>Table names of the trial-balance data set.</summary>
Public NotInheritable Class BSEnum
    Public Const T_Map_DayBook_09 As String = "T_Map_DayBook_09"
    Public Const T_TallyTrialBalance_New As String = "T_TallyTrialBalance_New"
    Public Const T_Taxonomy As String = "T_Taxonomy"
End Class

''' <summary>Column, table and key names of the detail (明細) data.</summary>
Public NotInheritable Class Html
    Public Const Add3Cp As String = "Add3Cp"
    Public Const Add3Sp As String = "Add3Sp"
    Public Const 割合 As String = "割合"
    Public Const 割合_URL As String = "割合_URL"
    Public Const 割合の対象金額 As String = "割合の対象金額"
    Public Const 単位 As String = "単位"
    Public Const 年度月 As String = "年度月"
    Public Const 年度月期間 As String = "年度月期間"
    Public Const 影響を与える数値 As String = "影響を与える数値"
    Public Const 摘要 As String = "摘要"
    Public Const 明細 As String = "明細"
    Public Const 集計式 As String = "集計式"
    Public Const 集計条件 As String = "集計条件"
    Public Const 項目名 As String = "項目名"
End Class

''' <summary>Columns of the taxonomy grid.</summary>
Public NotInheritable Class XBRLTaxonomy
    Public Const Balancesheet As String = "Balancesheet"
    Public Const ProfitAndLoss As String = "ProfitAndLoss"
End Class

''' <summary>Columns of a concept row.</summary>
Public NotInheritable Class Concept
    Public Const ConceptId As String = "ConceptId"
    Public Const StatusAdvisor As String = "StatusAdvisor"
End Class

''' <summary>Sign values of an account.</summary>
Public NotInheritable Class AcSignBehaviour
    Public Const Bakijama As String = "Bakijama"
    Public Const KaEttuj As String = "KaEttuj"
End Class

''' <summary>Columns of the schema table.</summary>
Public NotInheritable Class enmSchemaFields
    Public Const concept_name As String = "concept_name"
    Public Const weight As String = "weight"
End Class

''' <summary>Table names of the model data set.</summary>
Public NotInheritable Class enmValues
    Public Const maindatabase As String = "maindatabase"
    Public Const schema_dti_mem As String = "schema_dti_mem"
End Class

''' <summary>Cells of a taxonomy node.</summary>
Public NotInheritable Class NodeNo
    Public Const AccountCode_CustumTagging As String = "AccountCode_CustumTagging"
    Public Const HierarchyID As String = "HierarchyID"
End Class

''' <summary>Values of the year combo, as frm_TagTrial's other pieces compare them.</summary>
Public NotInheritable Class YearType
    Public Const CurrentYear As String = "Current Year"
    Public Const LastYear As String = "Prior Year"
End Class

''' <summary>The calculation network chosen.</summary>
Public NotInheritable Class SelectedCalculation
    Public Const Network_URI As String = "Network_URI"
    Public Const Role_ID As String = "Role_ID"
End Class


''' <summary>Names of fixed tables and fields.</summary>
Public NotInheritable Class FixedParameter
    Public NotInheritable Class ErrorDeviation
        Public Const ConceptID As String = "ConceptID"
    End Class
    Public NotInheritable Class TableName
        Public Const Errors_Deviation As String = "Errors_Deviation"
    End Class
    Public NotInheritable Class TaxonomyNode
        Public Const TallyTagIdentificationField As String = "TallyTagIdentificationField"
    End Class
End Class

''' <summary>Categorisation ids by year of the schedule.</summary>
Public NotInheritable Class Categorization
    Public Const Year2015 As Integer = 2015
    Public Const Year2016 As Integer = 2016
End Class

''' <summary>Columns of frm_TagTrial's taxonomy grid (its designer): element name, notes, current and previous balance.</summary>
Public Enum colframes
    ElementsName = 0
    ScheduleName = 1
    Balanceside = 2
    PrevBalanceSide = 3
End Enum

''' <summary>
''' What XBRL.Type says of a fetch: a stand-alone install (server in-process) takes data sets as they are, other
''' installs take them compressed; a shared install keeps its view in step with the server.
''' </summary>
Public Enum enumType
    Taxonomy = RemoteClass.XBRL.XBRLType.SingleUser
End Enum
Public Enum FromType
    FromTaxonomy = RemoteClass.XBRL.XBRLType.MultiUser
End Enum
Public Enum nvReportType
    EXCEL_REPORT = 0
    WORD_REPORT = RemoteClass.XBRL.XBRLType.SingleUser
End Enum

''' <summary>Columns of the element property grid.</summary>
Public NotInheritable Class ColumnIndex
    Public Const BalanceSheet As String = "BalanceSheet"
    Public Const BalanceType As String = "BalanceType"
    Public Const Credit As String = "Credit"
    Public Const Dimension As String = "Dimension"
    Public Const Domain As String = "Domain"
    Public Const Element As String = "Element"
    Public Const ElementId As String = "ElementId"
    Public Const InitialValue As String = "InitialValue"
    Public Const ItemType As String = "ItemType"
    Public Const Lable As String = "Lable"
    Public Const Nature As String = "Nature"
    Public Const Period As String = "Period"
    Public Const Print As String = "Print"
    Public Const Role As String = "Role"
    Public Const Rounding As String = "Rounding"
    Public Const Selected As String = "Selected"
    Public Const StandardLabel As String = "StandardLabel"
    Public Const Validation As String = "Validation"
End Class

''' <summary>Table names of frm_TagTrial's data set.</summary>
Public NotInheritable Class TableName
    Public Const TallyTable As String = "TallyTable"
    Public Const Taxonomy_Structure As String = "Taxonomy_Structure"
End Class
