''' <summary>
''' Column names and values Frm_CustomCalNew reads its taxonomy rows by. Each is its own name; no
''' other code gives another value for them.
''' </summary>
Public Module TaxonomyColumns
    ''' <summary>Filter prefix: the parent row id is appended to it.</summary>
    Public Const strParentrowid As String = "Parentrowid = "
    Public Const strELEMENT_NAME As String = "ELEMENT_NAME"
    Public Const strElement_id As String = "Element_id"
    Public Const strLOOKUP_DATA_TYPE As String = "LOOKUP_DATA_TYPE"
    Public Const strLOOKUP_CALCULATION As String = "LOOKUP_CALCULATION"
    Public Const strGROUP_INFORMATION As String = "GROUP_INFORMATION"
    Public Const strtablevariablename As String = "tablevariablename"
    Public Const strFULLPATH As String = "FULLPATH"
    Public Const strxmltype_mandatory As String = "XMLTYPE_MANDATORY"
    Public Const strxmltype_yearmonth As String = "XMLTYPE_YEARMONTH"
    Public Const strxmltype_INTEGER As String = "XMLTYPE_INTEGER"
    Public Const strAutomate As String = "AUTOMATE"
    ''' <summary>Separates id, name and parent in the duplicate-element log, as frm_TagTrial's keys do.</summary>
    Public Const strDelYear As String = "~"
    ''' <summary>The element column of a taxonomy row.</summary>
    Public Const Element As String = "Element"
End Module
