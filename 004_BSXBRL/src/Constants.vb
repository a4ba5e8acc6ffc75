''' <summary>
''' Named column, table and text values the forms read as Constants.X. The code shows no value
''' for them: a name is its own name, a text is "".
''' The main window's calculation tree reads the TrialData table (Code_Type is the column its
''' filter names).
''' </summary>
Partial Public Class Constants
    ' Columns and query of the main window's calculation tree.
    Public Const Code As String = "Code"
    Public Const CodeType As String = "Code_Type"
    Public Const CodeTitle As String = "CodeTitle"
    Public Const DisplayTitle As String = "DisplayTitle"
    Public Const Orderdisplay As String = "Orderdisplay"
    Public Const TrialData As String = "Select * from TrialData"
    Public Const DEMOMSG As String = ""
    Public Const CountryCanada As String = "Canada"
    Public Const ProductTypeCanada As String = "Canada"
    ' Columns and tables of Frm_CustomCalSchema's schema and taxonomy tables.
    Public Const SecID As String = "SecID"
    Public Const Name As String = "Name"
    Public Const Label_Name As String = "Label_Name"
    Public Const ConceptExplainationText As String = "ConceptExplainationText"
    Public Const Type As String = "Type"
    Public Const IsExtendedLink As String = "IsExtendedLink"
    Public Const LinkName As String = "LinkName"
    Public Const LinkLabel As String = "LinkLabel"
    Public Const Weight As String = "Weight"
    Public Const Order As String = "Order"
    Public Const Arcrole As String = "Arcrole"
    Public Const HTMLTAGS As String = "HTMLTAGS"
    Public Const Element_Name As String = "Element_Name"
    Public Const TaxonomyTable As String = "TaxonomyTable"
    Public Const CalculationArc As String = "CalculationArc"
    Public Const FILELOG As String = "FILELOG"
    ''' <summary>The row filter of the top-level rows; "" selects every row.</summary>
    Public Const EN As String = ""
    Public Const Blank As String = ""
    Public Const mcontCol_DimensionDepth As String = "mcontCol_DimensionDepth"
    Public Const mcontCol_MemberName As String = "mcontCol_MemberName"
    Public Const mcontCol_DomainMember As String = "mcontCol_DomainMember"
    Public Const mcontCol_DomainMemberName As String = "mcontCol_DomainMemberName"
    Public Const mcontCol_Orientation As String = "mcontCol_Orientation"
    Public Const mcontCol_TaxonomyConcept As String = "mcontCol_TaxonomyConcept"
    Public Const mcontCol_Dimension As String = "mcontCol_Dimension"
    Public Const mcontCol_Label As String = "mcontCol_Label"
    Public Const mcontCol_Name As String = "mcontCol_Name"
    Public Const mcontCol_Ordinal As String = "mcontCol_Ordinal"
    Public Const CheckBoxColumnIndex As Integer = 0

    ''' <summary>Texts the dimension tree compares and tags with (lower case where compared to lowered text).</summary>
    Public Class StringConst
        Public Const RowType As String = "rowtype"
        Public Const ColType As String = "coltype"
        Public Const RowAxis As String = "rowaxis"
        Public Const ColAxis As String = "colaxis"
        Public Const Axis As String = "axis"
        Public Const Abstract As String = "abstract"
        Public Const RowHeader As String = "RowHeader"
        Public Const ColHeader As String = "ColHeader"
        Public Const LevelHeading As String = "LevelHeading"
        Public Const NewLine As String = vbNewLine
        Public Const Separator As String = ""
        Public Const LevelFilterPrefix As String = ""
        Public Const LevelFilterSuffix As String = ""
        Public Const ParentFilterPrefix As String = ""
        Public Const SortOrder As String = ""
    End Class
End Class
