''' <summary>
''' Named constants the XBRL generation forms use that no file of the source declares. Each table,
''' column or field name is its own name; a number the code does not give is the type's empty value.
''' </summary>
Public Module GenerateXmlNames
    ''' <summary>
    ''' Each nested class has one Shared xe() that returns the class's own name letter for letter,
    ''' so DGNames.Concept.xe() gives "Concept". Because these are function calls and not constants,
    ''' they cannot initialise a Const or fill an attribute argument.
    ''' </summary>
    Public Class DGNames
        Public Class Comment
            Public Shared Function xe() As String
                Return "Comment"
            End Function
        End Class
        Public Class Concept
            Public Shared Function xe() As String
                Return "Concept"
            End Function
        End Class
        Public Class DTS
            Public Shared Function xe() As String
                Return "DTS"
            End Function
        End Class
        Public Class DefaultDisclosures
            Public Shared Function xe() As String
                Return "DefaultDisclosures"
            End Function
        End Class
        Public Class DefaultGeneral
            Public Shared Function xe() As String
                Return "DefaultGeneral"
            End Function
        End Class
        Public Class DefaultPresentation
            Public Shared Function xe() As String
                Return "DefaultPresentation"
            End Function
        End Class
        ''' <summary>
        ''' The returned text keeps the lower-case c of the class name, "Defaultcalculation", unlike
        ''' DefaultPresentation and DefaultDisclosures beside it, so a case-sensitive lookup must
        ''' use it exactly as written.
        ''' </summary>
        Public Class Defaultcalculation
            Public Shared Function xe() As String
                Return "Defaultcalculation"
            End Function
        End Class
        Public Class DepthId
            Public Shared Function xe() As String
                Return "DepthId"
            End Function
        End Class
        Public Class Filename
            Public Shared Function xe() As String
                Return "Filename"
            End Function
        End Class
        Public Class Name
            Public Shared Function xe() As String
                Return "Name"
            End Function
        End Class
        ''' <summary>
        ''' The brackets let the VB keyword Namespace serve as a class name; xe() still returns
        ''' "NameSpace", with a capital S and no brackets.
        ''' </summary>
        Public Class [NameSpace]
            Public Shared Function xe() As String
                Return "NameSpace"
            End Function
        End Class
        Public Class NormalItem
            Public Shared Function xe() As String
                Return "NormalItem"
            End Function
        End Class
        Public Class NormalValue
            Public Shared Function xe() As String
                Return "NormalValue"
            End Function
        End Class
        Public Class Resource
            Public Shared Function xe() As String
                Return "Resource"
            End Function
        End Class
        Public Class Resourceid
            Public Shared Function xe() As String
                Return "Resourceid"
            End Function
        End Class
        ''' <summary>
        ''' elementName.xe() returns "elementName", which differs from
        ''' DB_Table7.ColumnName.ElementName ("ElementName") only in the case of its first letter.
        ''' </summary>
        Public Class elementName
            Public Shared Function xe() As String
                Return "elementName"
            End Function
        End Class
        Public Class labelRole
            Public Shared Function xe() As String
                Return "labelRole"
            End Function
        End Class
        Public Class role
            Public Shared Function xe() As String
                Return "role"
            End Function
        End Class
        Public Class tr
            Public Shared Function xe() As String
                Return "tr"
            End Function
        End Class
    End Class
    ''' <summary>
    ''' Unlike DGNames, each field name here is a Const V on its own nested class, so
    ''' Fld.ActualTag.V is fixed at compile time and can be used wherever VB needs a constant.
    ''' </summary>
    Public Class Fld
        Public Class ActualTag : Public Const V As String = "ActualTag" : End Class
        Public Class ConceptDescriptionSRS : Public Const V As String = "ConceptDescriptionSRS" : End Class
        Public Class ContentType : Public Const V As String = "ContentType" : End Class
        ''' <summary>
        ''' Fld.Name.V and DGNames.Name.xe() both give "Name", and the same holds for NormalItem and
        ''' NormalValue, so either spelling yields the same text.
        ''' </summary>
        Public Class Name : Public Const V As String = "Name" : End Class
        Public Class NormalItem : Public Const V As String = "NormalItem" : End Class
        Public Class NormalValue : Public Const V As String = "NormalValue" : End Class
        Public Class actualmapping : Public Const V As String = "actualmapping" : End Class
        Public Class actualterm : Public Const V As String = "actualterm" : End Class
        ''' <summary>
        ''' This value is all lower case, "comment", while DGNames.Comment.xe() gives "Comment"; the
        ''' two match only where names compare without regard to case.
        ''' </summary>
        Public Class comment : Public Const V As String = "comment" : End Class
        Public Class filepath : Public Const V As String = "filepath" : End Class
        Public Class textfiletype : Public Const V As String = "textfiletype" : End Class
    End Class
    ''' <summary>
    ''' As elsewhere in the module, each constant's value is its own identifier, so
    ''' MstTbl16.AfterRow is "AfterRow".
    ''' </summary>
    Public Class MstTbl16
        Public Const AfterColumn As String = "AfterColumn"
        Public Const AfterRow As String = "AfterRow"
        Public Const LabelColumn As String = "LabelColumn"
    End Class
    Public Class MstTbl18
        Public Const Address1 As String = "Address1"
        Public Const Address2 As String = "Address2"
        Public Const Address3 As String = "Address3"
        Public Const City As String = "City"
        ''' <summary>
        ''' Current_FY and Previous_FY keep the underscore in their string values.
        ''' </summary>
        Public Const Current_FY As String = "Current_FY"
        Public Const Email As String = "Email"
        Public Const NatureOfReport As String = "NatureOfReport"
        Public Const PinCode As String = "PinCode"
        Public Const Previous_FY As String = "Previous_FY"
        Public Const Signatory As String = "Signatory"
        Public Const State As String = "State"
        Public Const TypeOfCashFlow As String = "TypeOfCashFlow"
        Public Const YearOfOperation As String = "YearOfOperation"
    End Class
    Public Class DB_Table10
        Public Const CashFlowType As String = "CashFlowType"
        Public Const ConceptRuleStr As String = "ConceptRuleStr"
        Public Const ElementLabel As String = "ElementLabel"
        Public Const ElementNO As String = "ElementNO"
        Public Const Level As String = "Level"
        Public Const ValueTotalOpening As String = "ValueTotalOpening"
    End Class
    Public Class DB_Table13
        Public Const ConceptRule As String = "ConceptRule"
        Public Const elementName As String = "elementName"
    End Class
    ''' <summary>
    ''' Value and PeriodType have the same text here as in DB_Table7.ColumnName, so either constant
    ''' gives the same column string.
    ''' </summary>
    Public Class DB_Table19
        Public Const PeriodType As String = "PeriodType"
        Public Const Value As String = "Value"
        Public Const ValueTotalOp As String = "ValueTotalOp"
    End Class
    ''' <summary>
    ''' A DataSet filled by an ADO.NET DataAdapter with default names calls its result tables Table,
    ''' Table1, Table2 and so on. When tables arrive that way, TableN is the result set at index N;
    ''' for example, Table7 is the eighth.
    ''' </summary>
    Public Class DStableNames
        Public Const Table10 As String = "Table10"
        Public Const Table14 As String = "Table14"
        Public Const Table16 As String = "Table16"
        Public Const Table17 As String = "Table17"
        Public Const Table19 As String = "Table19"
        Public Const Table7 As String = "Table7"
    End Class
    Public Class T
        Public Const Language As String = "Language"
        Public Const Relationship As String = "Relationship"
        Public Const ndtTaxonomy As String = "ndtTaxonomy"
    End Class
    Public Class BDS
        Public Const RT_L As String = "RT_L"
    End Class
    ''' <summary>
    ''' The values include the c_ prefix, so ENItem.c_Scale is "c_Scale" and not "Scale".
    ''' </summary>
    Public Class ENItem
        Public Const c_LnkExplicitMember As String = "c_LnkExplicitMember"
        Public Const c_NodeValue As String = "c_NodeValue"
        Public Const c_Scale As String = "c_Scale"
        Public Const c_SubstituionGroup As String = "c_SubstituionGroup"
        Public Const c_attrValueAuto As String = "c_attrValueAuto"
    End Class
    Public Class DataDictionaryName
        Public Const Code As String = "Code"
        Public Const DisplayName As String = "DisplayName"
        Public Const Sheet As String = "Sheet"
        Public Const TableMap As String = "TableMap"
    End Class
    ''' <summary>
    ''' ColumnName adds a second level of nesting, so a caller writes DB_Table7.ColumnName.Value to
    ''' get "Value".
    ''' </summary>
    Public Class DB_Table7
        Public Class ColumnName
            Public Const ElementName As String = "ElementName"
            Public Const PeriodType As String = "PeriodType"
            Public Const Value As String = "Value"
        End Class
    End Class
    ''' <summary>
    ''' OutlookEmail and PortNumber are Integer constants at 0, the type's empty value, while the
    ''' other three are strings equal to their identifiers.
    ''' </summary>
    Public Class DataDictionary
        Public Const DSM_ID As String = "DSM_ID"
        Public Const OutlookEmail As Integer = 0
        Public Const Taxonomy As String = "Taxonomy"
        Public Const ValidationTable As String = "ValidationTable"
        Public Const PortNumber As Integer = 0
    End Class
    ''' <summary>The levels in the order of frm_TagTrial's level-of-rounding list (None, Actual, Units, Hundreds, Thousands, Lakhs, Crores, Millions).</summary>
    Public Enum RoundingLevel
        ''' <summary>
        ''' Value 1 is the "Actual" entry of the rounding list, so Rupees displays as "Actual".
        ''' </summary>
        Rupees = 1
        ''' <summary>
        ''' Numbering jumps from 1 to 3 because position 2, "Units", has no member here.
        ''' </summary>
        Hundred = 3
        Thousand = 4
        Lakhs = 5
        Crores = 6
        Millions = 7
    End Enum
    ''' <summary>
    ''' With no explicit values, the members are numbered 0 to 7 in declaration order. Inserting a
    ''' member renumbers every later one, which changes any value already stored as a number.
    ''' </summary>
    Public Enum enuBasicRule
        AttributeValueMustExist
        DoesNotExist
        MustExistInOtherPeriod
        MustExists
        ShouldExist
        Text
        ValueCanBeChanged
        ValueMustExist
    End Enum
    ''' <summary>
    ''' YEARLY is the only member and takes the value 0.
    ''' </summary>
    Public Enum FinancialYear
        YEARLY
    End Enum
    Public Class HyperValue
        Public Const conTitleName As Integer = 0, AddList As String = "", LessList As String = ""
    End Class
    ''' <summary>
    ''' The walk is depth-first: a node is expanded or collapsed before its children, and the
    ''' recursion goes as deep as the tree. A node with no children only has its own state changed.
    ''' </summary>
    Public Class SAction
        ''' <summary>Expands (or collapses) the node and every node under it.</summary>
        Public Shared Sub expandsAll(ByVal node As AdvancedDataGridView.TreeGridNode, ByVal expand As Boolean)
            ' Collapsing also collapses every descendant, so when the parent is expanded again
            ' later, its children show as collapsed.
            If expand Then node.Expand() Else node.Collapse()
            For Each child As AdvancedDataGridView.TreeGridNode In node.Nodes
                expandsAll(child, expand)
            Next
        End Sub
    End Class
    ' The default report dates, as frm_GenerateXmlNewCi sets them with literals (1 April to 31 March).
    Public Const C_MONTH_ONE As Integer = 4, C_DAY_ONE As Integer = 1, C_MONTH_LAST As Integer = 3, C_DAY_LAST As Integer = 31, C_YEAR_ONE As Integer = 1, C_YEAR_TWO As Integer = 2
    ''' <summary>
    ''' These are the same fiscal-year bounds as the C_ constants above (1 April to 31 March). Both
    ''' sets must change together, or the two spellings will give different periods.
    ''' </summary>
    Public Const gc_FirstMonth As Integer = 4, gc_FirstDate As Integer = 1, gc_LastMonth As Integer = 3, gc_LastDate As Integer = 31
    ''' <summary>
    ''' Each of these is index 0, the first tree level, column or array slot.
    ''' </summary>
    Public Const C_TREE_ONE_ZERO As Integer = 0, C_COL_INDEX_ZERO As Integer = 0, C_STR_ARRAY_ZERO As Integer = 0, gc_NoneQrtrTmpltClmn As Integer = 0
    Public Const ADDITIONAL_COL_CAPTION As String = "ADDITIONAL_COL_CAPTION", gc_ErrFileNm As String = "gc_ErrFileNm", gc_sel_Err As String = ""
    ''' <summary>
    ''' NumTransaction returns a combo position, so these values line up with it only when the combo
    ''' lists the yearly, half-yearly and gc_Type_Abvd types in that order.
    ''' </summary>
    Public Const gc_Type_Yrly As Integer = 0, gc_Type_Halfy As Integer = 1, gc_Type_Abvd As Integer = 2
    ' frm_GenerateXml2015: message and label texts.
    Public Const BSValidateReportCaption As String = "", BSValidateFactHtmlStrucNonNumContext As String = "", BsDateLableFrom As String = "", BsDateLableTo As String = "", BNatureOfReportPrelimSLValue As String = ""
    ''' <summary>The report type chosen in the combo, by its position.</summary>
    Public Function NumTransaction(ByVal combo As Object) As Integer
        ' combo is typed Object, so SelectedIndex is found at run time. Any object with that
        ' property works, and an object without it throws a MissingMemberException. A ComboBox
        ' with nothing selected gives -1.
        Return CInt(combo.SelectedIndex)
    End Function
    Public Function ErrorMessage(ByVal text As String) As DialogResult
        ' The box's caption is the application's ProductName, with one OK button and the error
        ' icon.
        Return MessageBox.Show(text, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function
    ''' <summary>
    ''' This overload passes caption, buttons and icon straight to MessageBox.Show.
    ''' </summary>
    Public Function ErrorMessage(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
        Return MessageBox.Show(text, caption, buttons, icon)
    End Function
    ''' <summary>The model DataSet GetData starts from before the server's tables arrive.</summary>
    Public Function GetAllTable() As DataSet
        ' Each call returns a new, empty DataSet, so tables one caller adds never appear in
        ' another caller's copy.
        Return New DataSet
    End Function
    Public Sub ProcessAfterSWClosed(ByVal sw As IO.StreamWriter)
        ' Close flushes the writer's buffer to its stream and releases it; passing Nothing throws
        ' a NullReferenceException.
        sw.Close()
    End Sub
    ' frm_GenerateXml2017: tree columns named by the caller.
    Public Const CELL_LABEL_ROLE As String = "CELL_LABEL_ROLE", CELL_DATA_TYPE_ROLE As String = "CELL_DATA_TYPE_ROLE", CELL_ELEMENT_NAME_ROLE As String = "CELL_ELEMENT_NAME_ROLE"
    Public Const CELL_PERIOD_ROLE1 As String = "CELL_PERIOD_ROLE1", CELL_PERIOD_ROLE2 As String = "CELL_PERIOD_ROLE2"
    Public Const CELL_ACCOUNTING_POLICY_FOOTER_ROLE1 As String = "CELL_ACCOUNTING_POLICY_FOOTER_ROLE1", CELL_DISCLOSURE_IN_TEXT_BLOCK_ROLE1 As String = "CELL_DISCLOSURE_IN_TEXT_BLOCK_ROLE1"
    ''' <summary>
    ''' rownode_table is an Integer 0, unlike the string column names declared on the same line.
    ''' </summary>
    Public Const COL_TAXONOMY_NAME As String = "COL_TAXONOMY_NAME", COL_XSD_NAME As String = "COL_XSD_NAME", rownode_table As Integer = 0
End Module
